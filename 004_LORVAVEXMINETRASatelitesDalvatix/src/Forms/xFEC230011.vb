''' <summary>
''' "Certificados" (menu D. Certificados [AD]).
''' </summary>
Public Class xFEC230011
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property UrlDocumentation As String = ""

    Public Sub New()
        Text = "Certificados"
    End Sub

End Class
