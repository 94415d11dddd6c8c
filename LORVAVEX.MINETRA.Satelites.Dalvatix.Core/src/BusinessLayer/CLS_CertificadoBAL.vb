Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

''' <summary>
''' A certificate of digital seal (CSD) of the company: its serial number, validity, files and
''' whether it is the one in use (IsActive) and the SAT lists it (ValidForSAT).
''' </summary>
Public Class CLS_CertificadoInfo
    Public Property Id As Integer
    Public Property Rfc As String = ""
    Public Property SerialNumber As String = ""
    Public Property ValidFrom As Date
    Public Property ValidTo As Date
    Public Property IsActive As Boolean
    Public Property ValidForSAT As Boolean
    Public Property CertificateFile As String = ""
    Public Property KeyFile As String = ""
    Public Property KeyPassword As String = ""
End Class

''' <summary>
''' The company's certificates (book eFact_Certificados) and the SAT's list of certificates in
''' force (CSD.txt, kept in table SAT_CSD).
''' </summary>
Public Class CLS_CertificadoBAL

    Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_Certificados", "Certificados de sello digital", "Rfc", "SerialNumber", "ValidFrom:FECHA", "ValidTo:FECHA",
                                                    "IsActive:LOGICO", "ValidForSAT:LOGICO", "CertificateFile", "KeyFile", "KeyPassword")

#Region "Book"
    Public Function CheckIfBookExists() As Boolean
        Return m_Book.Exists()
    End Function

    Public Sub CreateBook()
        m_Book.Create(MOD_Funciones.AssemblyName)
    End Sub

    Public Sub CheckFields()
        m_Book.CheckFields(MOD_Funciones.AssemblyName)
    End Sub

    ''' <summary>
    ''' Adds to the certificates' book the fields it lacks.
    ''' </summary>
    Public Sub AlterTableCertificateTable()
        m_Book.Verify()
    End Sub

    Public Function GetCertificateBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Return m_Book.GetBookStructure(AssemblyName)
    End Function
#End Region

    ''' <summary>
    ''' The active certificate in use on that date: the latest active one issued by then (of two issued
    ''' at once, the one loaded last; its ValidTo may have passed; callers check it). Nothing when there is none.
    ''' </summary>
    Public Function GetCertificadoActivo(ByVal InvoiceDate As Date) As CLS_CertificadoInfo
        Return m_Book.Find(Of CLS_CertificadoInfo)("IsActive = 1 AND (ValidFrom IS NULL OR ValidFrom <= @Date)", "@Date", InvoiceDate).
            OrderByDescending(Function(c) c.ValidFrom).ThenByDescending(Function(c) c.Id).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The company's certificates (NUM_DOC, RFC, serial number, validity, in use, listed by the SAT),
    ''' without their files and password.
    ''' </summary>
    Public Function GetCertificadosTable() As DataTable
        Return m_Book.Rows("").DefaultView.ToTable(False, "NUM_DOC", "Rfc", "SerialNumber", "ValidFrom", "ValidTo", "IsActive", "ValidForSAT")
    End Function

    ''' <summary>
    ''' The SAT's list of certificates (table SAT_CSD) of that RFC (all when empty); Nothing while the
    ''' list was never downloaded.
    ''' </summary>
    Public Function GetSatCertificatesTable(ByVal Rfc As String) As DataTable
        Return CLS_SatList.Find(Nothing, "SAT_CSD", "RFC", Rfc)
    End Function

    ''' <summary>
    ''' Loads a certificate of digital seal (.cer, DER) and its private key (.key, PKCS#8 DER encrypted
    ''' with KeyPassword) as a certificate of the company in use: serial number, RFC and validity are
    ''' read from the certificate; the key must open with the password and belong to the certificate.
    ''' </summary>
    Public Function LoadCertificate(ByVal CertificateFile As String, ByVal KeyFile As String, ByVal KeyPassword As String) As CLS_CertificadoInfo
        Dim certificate As New Security.Cryptography.X509Certificates.X509Certificate2(CertificateFile)
        Dim modulus As String = BitConverter.ToString(CType(certificate.PublicKey.Key, Security.Cryptography.RSA).ExportParameters(False).Modulus).Replace("-", "")
        If Not Text.Encoding.ASCII.GetString(PrivateKeyModulus(KeyFile, KeyPassword)).ToUpperInvariant().Contains("MODULUS=" & modulus) Then
            Throw New Exception("CLS_CertificadoBAL.LoadCertificate: La llave privada no corresponde al certificado.")
        End If
        Dim info As New CLS_CertificadoInfo With {.SerialNumber = SatSerialNumber(certificate.SerialNumber), .ValidFrom = certificate.NotBefore, .ValidTo = certificate.NotAfter,
                                                  .IsActive = True, .CertificateFile = CertificateFile, .KeyFile = KeyFile, .KeyPassword = KeyPassword,
                                                  .Rfc = Text.RegularExpressions.Regex.Match(certificate.Subject, "2\.5\.4\.45=""?\s*([A-ZÑ&0-9]{12,13})").Groups(1).Value}
        info.ValidForSAT = CertificateIsValidForSAT(info.Rfc, info.SerialNumber, Now)
        Save(info)
        Return info
    End Function

    ''' <summary>
    ''' The private key of the certificate (its .key opened with its password), as PEM.
    ''' </summary>
    Public Function PrivateKeyPem(ByVal Certificate As CLS_CertificadoInfo) As Byte()
        Return BusinessLayer.AssemblyStructures.CLS_eFacturacion.RunOpenSSL("pkcs8 -inform DER -outform PEM -passin stdin -in """ & Certificate.KeyFile & """",
                                                              Text.Encoding.UTF8.GetBytes(Certificate.KeyPassword & vbLf))
    End Function

    Private Function PrivateKeyModulus(ByVal KeyFile As String, ByVal KeyPassword As String) As Byte()
        Try
            Return BusinessLayer.AssemblyStructures.CLS_eFacturacion.RunOpenSSL("rsa -noout -modulus", PrivateKeyPem(New CLS_CertificadoInfo With {.KeyFile = KeyFile, .KeyPassword = KeyPassword}))
        Catch ex As Exception
            Throw New Exception("CLS_CertificadoBAL.LoadCertificate: No se pudo abrir la llave privada con la contraseña dada. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The SAT's serial number of a certificate: its 20 digits are the characters of the X.509
    ''' serial's bytes; another serial stays in hexadecimal.
    ''' </summary>
    Private Shared Function SatSerialNumber(ByVal Hex As String) As String
        Dim chars As New Text.StringBuilder
        For i As Integer = 0 To Hex.Length - 2 Step 2
            chars.Append(ChrW(Convert.ToInt32(Hex.Substring(i, 2), 16)))
        Next
        Return If(Hex.Length Mod 2 = 0 AndAlso chars.ToString().All(AddressOf Char.IsDigit), chars.ToString(), Hex)
    End Function

    Private Function Save(ByVal Info As CLS_CertificadoInfo) As Integer
        Info.Id = m_Book.Save(m_Book.Values(Info), Info.Id)
        Return Info.Id
    End Function

    ''' <summary>
    ''' True when the SAT's list has the certificate of that RFC and serial number in force on
    ''' that date (state "A" and within its dates).
    ''' </summary>
    Public Function CertificateIsValidForSAT(ByVal Rfc As String, ByVal Serial As String, ByVal At As Date) As Boolean
        If Not CLS_Sql.TableExists(Nothing, "SAT_CSD") Then Return False
        Return CInt(CLS_Sql.Scalar(Nothing, "SELECT COUNT(*) FROM SAT_CSD WHERE RFC = @Rfc AND NoSerie = @Serial AND FechaInicial <= @At AND FechaFinal >= @At AND Estado = 'A'",
                                   "@Rfc", If(Rfc, "").Trim(), "@Serial", If(Serial, "").Trim(), "@At", At)) > 0
    End Function

    ''' <summary>
    ''' Downloads the SAT's list of certificates (setting SatCertificatesUrl), loads it and marks
    ''' each of the company's certificates that the list has in force today (ValidForSAT).
    ''' True once done.
    ''' </summary>
    Public Function DownloadCertificatesFromSAT() As Boolean
        Try
            Dim file As String = IO.Path.GetTempFileName()
            LORVAVEX.EVRERA.BusinessLayer.CLS_FTP.DownLoadFile(MOD_Funciones.RequiredSetting("SatCertificatesUrl"), file, "", "")
            CreateCertfSATDatabaseTables(file)
            IO.File.Delete(file)
            For Each certificate As CLS_CertificadoInfo In m_Book.Find(Of CLS_CertificadoInfo)("")
                certificate.ValidForSAT = CertificateIsValidForSAT(certificate.Rfc, certificate.SerialNumber, Now)
                Save(certificate)
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("CLS_CertificadoBAL.DownloadCertificatesFromSAT: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads the SAT's certificate file (lines NoSerie|FechaInicial|FechaFinal|RFC|Estado) into
    ''' table SAT_CSD, which it replaces.
    ''' </summary>
    Public Sub CreateCertfSATDatabaseTables(ByVal Path As String)
        CLS_SatList.Load(Nothing, "SAT_CSD", "[NoSerie] nvarchar(20) NULL, [FechaInicial] datetime NULL, [FechaFinal] datetime NULL, [RFC] nvarchar(13) NULL, [Estado] nvarchar(1) NULL",
                         {"NoSerie", "FechaInicial", "FechaFinal", "RFC", "Estado"}, Path,
                         Function(f) If(f.Length >= 5 AndAlso IsDate(f(1)) AndAlso IsDate(f(2)),
                                        New Object() {f(0).Trim(), CDate(f(1)), CDate(f(2)), f(3).Trim(), f(4).Trim()}, Nothing))
    End Sub

End Class
