''' <summary>
''' "Configuracion Interfase Recepcion" (menu N. Configuracion Interfase Recepcion).
''' </summary>
Public Class xFEC680110
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Configuracion Interfase Recepcion"
    End Sub

End Class
