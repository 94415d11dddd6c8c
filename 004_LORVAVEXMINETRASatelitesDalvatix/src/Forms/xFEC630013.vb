''' <summary>
''' "Facturas Recibidas" (menu B. Facturas Recibidas; H. Facturas Recibidas2 [CEA2]).
''' </summary>
Public Class xFEC630013
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Facturas Recibidas"
    End Sub

End Class
