''' <summary>
''' "Nueva Prefactura" (menu I. Nueva Prefactura [130110]): Aceptar starts a new pre-invoice of the
''' series Serie, dated today, in the series' operation book; OperationId is its number (0 until
''' then). The book editor completes it afterwards.
''' </summary>
Public Class xFEC130110
    Inherits LORVAVEX.PROCNASA.Forms.Generic.xFrmSimpleComboSelector

    Private m_Serie As CLS_SerieInfo

    Public Property OperationId As Integer

    Public Sub New()
        Text = "Nueva Prefactura"
        InstructionsLabelControl.Text = "Se creará una prefactura nueva de la serie."
        LabelControl.Text = "Serie:"
        ComboBoxEdit.Properties.ReadOnly = True
    End Sub

    Public Property Serie As CLS_SerieInfo
        Get
            Return m_Serie
        End Get
        Set(ByVal value As CLS_SerieInfo)
            m_Serie = value
            ComboBoxEdit.Properties.Items.Clear()
            If value IsNot Nothing Then ComboBoxEdit.Properties.Items.Add(value.Serie)
            ComboBoxEdit.SelectedIndex = ComboBoxEdit.Properties.Items.Count - 1
        End Set
    End Property

    Private Sub xFEC130110_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK OrElse OperationId > 0 Then Exit Sub
        Try
            OperationId = New CLS_OperacionBAL().Save(Serie, New CLS_OperacionInfo With {.FechaFactura = Date.Today})
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Name, ex.Message))
            e.Cancel = True
        End Try
    End Sub

End Class
