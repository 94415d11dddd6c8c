''' <summary>
''' "Facturas Recibidas" (menu G. Facturas Recibidas [CEA]).
''' </summary>
Public Class xFEC630011
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Facturas Recibidas"
    End Sub

End Class
