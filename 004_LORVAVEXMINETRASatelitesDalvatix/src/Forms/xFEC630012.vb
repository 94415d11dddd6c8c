''' <summary>
''' "Facturas Recibidas4" (menu J. Facturas Recibidas4 [63.12]).
''' </summary>
Public Class xFEC630012
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Facturas Recibidas4"
    End Sub

End Class
