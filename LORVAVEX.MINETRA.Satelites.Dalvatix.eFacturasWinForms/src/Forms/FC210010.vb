Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Tipos
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' "Nueva Operación" (menus A. Nueva Factura [CA] and I. Nueva Prefactura [130110]): picks the
''' series (cboSerie, its value the series' Id); Serie is the chosen one and OperationBook the book
''' of its pre-invoices (0 while none is chosen). Aceptar on an ordinary series then starts a new
''' pre-invoice of the series dated today, as xFEC130110 does, and shows that book on it (a payment
''' series' pre-invoice is made by xFEC590010); the dialog ends OK when the document was saved.
''' </summary>
Public Class FC210010
    Inherits LORVAVEX.PROCNASA.Forms.Generic.xFrmSimpleComboSelector

    Public cboSerie As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "Serie", .ValueMember = "Id"}
    Public Property ViewSeries As String = ""
    Public Property ViewOperation As String = ""
    ''' <summary>
    ''' False when the caller makes the document itself and only wants the series (Nueva Prefactura).
    ''' </summary>
    Public Property ShowOperationBook As Boolean = True

    Public Sub New()
        Text = "Nueva Operación"
        InstructionsLabelControl.Text = "Seleccione la serie de la operación."
        LabelControl.Text = "Serie:"
        cboSerie.Bounds = ComboBoxEdit.Bounds
        ComboBoxEdit.Visible = False
        Controls.Add(cboSerie)
    End Sub

    Private Sub FC210010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            cboSerie.DataSource = New CLS_SerieBAL().GetSeries()
        Catch ex As Exception
            MessageBox.Show(String.Format("FC210010_Load: {0}", ex.Message))
        End Try
    End Sub

    Private Sub FC210010_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK OrElse Not ShowOperationBook OrElse OperationBook <= 0 Then Exit Sub
        Try
            Dim tipo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(Serie.OperationType)
            If tipo IsNot Nothing AndAlso tipo.TipoOperacion = TipoOperacion.Pagos Then Exit Sub
            Dim numero As Integer = New CLS_OperacionBAL().Save(Serie, New CLS_OperacionInfo With {.FechaFactura = Date.Today})
            Using editor As New WinForms.eBook.xEBC110014 With {.BookId = OperationBook, .OnlyOneDocument = True, .DocumentNumber = numero}
                DialogResult = editor.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("FC210010_FormClosing: {0}", ex.Message))
            DialogResult = DialogResult.Cancel
        End Try
    End Sub

    Public ReadOnly Property Serie As CLS_SerieInfo
        Get
            Return TryCast(cboSerie.SelectedItem, CLS_SerieInfo)
        End Get
    End Property

    Public ReadOnly Property OperationBook As Integer
        Get
            Return If(Serie Is Nothing, 0, Serie.BookId)
        End Get
    End Property

End Class
