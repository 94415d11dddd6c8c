''' <summary>
''' "Administrador de Facturas" (menu D. Administrador de Facturas [CCAB]).
''' </summary>
Public Class xFEC800010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Administrador de Facturas"
    End Sub

End Class
