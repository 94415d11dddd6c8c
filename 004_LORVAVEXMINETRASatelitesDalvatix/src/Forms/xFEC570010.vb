''' <summary>
''' "Comprobantes por Cliente": the issued invoices and the products of the client RFCClient.
''' </summary>
Public Class xFEC570010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property RFCClient As String = ""

    Public Sub New()
        Text = "Comprobantes por Cliente"
    End Sub

End Class
