''' <summary>
''' "Facturas de los Créditos" (menu K. Facturas de los Créditos [XFEC500610]).
''' </summary>
Public Class xFEC500610
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Facturas de los Créditos"
    End Sub

End Class
