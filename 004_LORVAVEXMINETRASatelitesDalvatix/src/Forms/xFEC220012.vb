''' <summary>
''' "Plantillas Correo" (menu G. Plantillas Correo [AF]).
''' </summary>
Public Class xFEC220012
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property UrlDocumentation As String = ""

    Public Sub New()
        Text = "Plantillas Correo"
    End Sub

End Class
