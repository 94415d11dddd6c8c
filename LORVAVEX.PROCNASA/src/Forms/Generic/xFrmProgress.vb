Imports DevExpress.XtraEditors

Namespace Forms.Generic

    ''' <summary>
    ''' Progress of a process that runs on the calling thread: each row the process adds to the
    ''' progress table moves the bar one step and shows the row's first column as the current step.
    ''' </summary>
    Public Class xFrmProgress
        Inherits XtraForm

        Public ProgressBarControl1 As New ProgressBarControl With {.Dock = DockStyle.Bottom, .Height = 22}
        Public PasoLabelControl As New LabelControl With {.Dock = DockStyle.Fill, .AutoSizeMode = LabelAutoSizeMode.None}
        Private WithEvents _progress As DataTable

        Public Sub New(ByVal progress As DataTable)
            _progress = progress
            Text = "Procesando"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ControlBox = False
            ClientSize = New Size(420, 70)
            Controls.AddRange({PasoLabelControl, ProgressBarControl1})
        End Sub

        Private Sub Progress_RowChanged(ByVal sender As Object, ByVal e As DataRowChangeEventArgs) Handles _progress.RowChanged
            If e.Action <> DataRowAction.Add Then Exit Sub
            ProgressBarControl1.EditValue = _progress.Rows.Count
            If _progress.Columns.Count > 0 Then PasoLabelControl.Text = e.Row(0).ToString()
            Refresh()
        End Sub

    End Class

End Namespace
