''' <summary>
''' "Documentos Relacionados" (MOD_General.PerformMenuDocRelacionClick).
''' </summary>
Public Class xFEC590110
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property UrlDocumentation As String = ""

    Public Sub New()
        Text = "Documentos Relacionados"
    End Sub

End Class
