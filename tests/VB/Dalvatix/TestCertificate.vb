''' <summary>
''' A certificate of digital seal made with openssl for the tests (no real SAT certificate): a .cer
''' (DER) whose subject carries the RFC as the SAT's do (2.5.4.45) and whose serial's bytes are the
''' digits of SerialNumber, and its .key (PKCS#8 DER encrypted with Password).
''' </summary>
Friend Class TestCertificate
    Public ReadOnly CertificateFile As String
    Public ReadOnly KeyFile As String
    Public Const Password As String = "12345678a"
    Public ReadOnly SerialNumber As String

    Public Sub New(ByVal folder As String, ByVal rfc As String)
        SerialNumber = "3" & New Random().Next(100000000, 999999999).ToString() & "0000000000"
        Dim name As String = IO.Path.Combine(folder, rfc)
        Dim hex As String = String.Concat(SerialNumber.Select(Function(c) (AscW(c)).ToString("x2")))
        OpenSsl(String.Format("req -x509 -newkey rsa:2048 -nodes -keyout ""{0}.pem"" -out ""{0}.crt"" -days 365 -set_serial 0x{1} -subj ""/CN=EMPRESA DE PRUEBA/2.5.4.45={2} \/ XAXX010101HDFRRN09""", name, hex, rfc))
        OpenSsl(String.Format("x509 -in ""{0}.crt"" -outform DER -out ""{0}.cer""", name))
        OpenSsl(String.Format("pkcs8 -topk8 -in ""{0}.pem"" -outform DER -v2 des3 -passout pass:{1} -out ""{0}.key""", name, Password))
        CertificateFile = name & ".cer"
        KeyFile = name & ".key"
    End Sub

    ''' <summary>
    ''' The certificates loaded from the files of the folder are no longer in use (the certificates' book
    ''' lives through a run, and the one in use is the latest active one).
    ''' </summary>
    Public Shared Sub Deactivate(ByVal folder As String)
        LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET IsActive = 0 WHERE CertificateFile LIKE '{1}%'",
            LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("eFact_Certificados"), folder), LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
    End Sub

    Private Shared Sub OpenSsl(ByVal arguments As String)
        LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures.CLS_eFacturacion.RunOpenSSL(arguments)
    End Sub
End Class
