''' <summary>
''' "Restricciones de Usuarios" (menu R. Restricciones de Usuarios [XFER130010]).
''' </summary>
Public Class xFER130010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Restricciones de Usuarios"
    End Sub

End Class
