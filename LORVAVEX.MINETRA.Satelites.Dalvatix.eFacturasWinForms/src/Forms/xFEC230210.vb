''' <summary>
''' "Listado Certificado" (menu L. Listado Certificado [AD2]): the company's certificates of digital seal.
''' </summary>
Public Class xFEC230210
    Inherits xFrmListado

    Public Sub New()
        MyBase.New("Listado Certificado")
    End Sub

    Protected Overrides Function Datos() As Object
        Return New CLS_CertificadoBAL().GetCertificadosTable()
    End Function

End Class
