''' <summary>
''' "Reglas de plantilla de correo" (menu P. Reglas de plantilla de correo [DIJ]).
''' </summary>
Public Class xFEC840010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Reglas de plantilla de correo"
    End Sub

End Class
