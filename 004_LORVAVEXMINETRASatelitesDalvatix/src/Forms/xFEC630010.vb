''' <summary>
''' "Facturas Recibidas3" (menu I. Facturas Recibidas3 [63]).
''' </summary>
Public Class xFEC630010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Facturas Recibidas3"
    End Sub

End Class
