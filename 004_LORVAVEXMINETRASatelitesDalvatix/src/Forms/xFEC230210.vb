''' <summary>
''' "Listado Certificado" (menu L. Listado Certificado [AD2]).
''' </summary>
Public Class xFEC230210
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Listado Certificado"
    End Sub

End Class
