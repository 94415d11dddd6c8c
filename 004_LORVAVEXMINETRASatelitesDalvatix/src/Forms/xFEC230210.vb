''' <summary>
''' "Listado Certificado" (menu L. Listado Certificado [AD2]): the company's certificates of digital seal.
''' </summary>
Public Class xFEC230210
    Inherits ListForm

    Public Sub New()
        MyBase.New("Listado Certificado")
    End Sub

    Protected Overrides Function Consulta() As Object
        Return New CLS_CertificadoBAL().GetCertificadosTable()
    End Function

End Class
