Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures

Namespace BusinessLayer

    ''' <summary>
    ''' The digital seal of the vouchers (CFDI 3.3, withholdings): their original string and the seal made
    ''' on it with a certificate of the company (its private key opened with openssl).
    ''' </summary>
    Public NotInheritable Class CLS_SelloDigitalBAL

        ''' <summary>
        ''' The attributes the original string leaves out: the seals and the certificates themselves.
        ''' </summary>
        Private Shared ReadOnly NoSellados As String() = {"Sello", "Certificado", "Cert", "SelloSAT"}

        Private Sub New()
        End Sub

#Region "Cadena original"
        ''' <summary>
        ''' The original string of the node, as the SAT's rule gives it: "||", the values of the
        ''' attributes in document order (spaces collapsed; empty values, seals and certificates left
        ''' out; the complements and the addenda left out) joined by "|", and "||".
        ''' </summary>
        Public Shared Function CadenaOriginal(ByVal Nodo As XElement) As String
            Dim values As New List(Of String)
            AddValues(Nodo, values)
            Return "||" & String.Join("|", values) & "||"
        End Function

        Private Shared Sub AddValues(ByVal Nodo As XElement, ByVal Values As List(Of String))
            For Each a As XAttribute In Nodo.Attributes()
                If a.IsNamespaceDeclaration OrElse a.Name.Namespace <> XNamespace.None OrElse NoSellados.Contains(a.Name.LocalName) Then Continue For
                Dim value As String = Text.RegularExpressions.Regex.Replace(a.Value.Trim(), "\s+", " ")
                If value <> "" Then Values.Add(value)
            Next
            For Each child As XElement In Nodo.Elements()
                If child.Name.LocalName <> "Complemento" AndAlso child.Name.LocalName <> "Addenda" Then AddValues(child, Values)
            Next
        End Sub
#End Region

#Region "Sello"
        ''' <summary>
        ''' Seals the voucher (its root node, which already names the certificate): its Sello is the
        ''' SHA-256 RSA signature of its original string with the certificate's private key, in base64.
        ''' Returns the original string.
        ''' </summary>
        Public Shared Function Sellar(ByVal Comprobante As XElement, ByVal Certificado As CLS_CertificadoInfo) As String
            Dim cadena As String = CadenaOriginal(Comprobante)
            Dim file As String = IO.Path.GetTempFileName()
            Try
                IO.File.WriteAllText(file, cadena, New Text.UTF8Encoding(False))
                Dim sello As Byte() = CLS_eFacturacion.RunOpenSSL(String.Format("dgst -sha256 -sign ""{0}"" -keyform DER -passin stdin ""{1}""", Certificado.KeyFile, file),
                                                                  Text.Encoding.UTF8.GetBytes(Certificado.KeyPassword & vbLf))
                Comprobante.SetAttributeValue("Sello", Convert.ToBase64String(sello))
            Catch ex As Exception
                Throw New Exception("CLS_SelloDigitalBAL.Sellar: " & ex.Message)
            Finally
                IO.File.Delete(file)
            End Try
            Return cadena
        End Function

        ''' <summary>
        ''' The certificate to seal with: the active one, in force now, whose certificate and key files are
        ''' there; an error when there is none.
        ''' </summary>
        Friend Shared Function CertificadoVigente() As CLS_CertificadoInfo
            Dim certificado As CLS_CertificadoInfo = New CLS_CertificadoBAL().GetCertificadoActivo(Now)
            If certificado Is Nothing OrElse certificado.ValidTo < Now OrElse Not IO.File.Exists(certificado.CertificateFile) OrElse Not IO.File.Exists(certificado.KeyFile) Then
                Throw New Exception("No hay un certificado activo y vigente, con su llave, para sellar.")
            End If
            Return certificado
        End Function

        ''' <summary>
        ''' The certificate (its .cer) in base64, as the vouchers carry it.
        ''' </summary>
        Public Shared Function CertificadoBase64(ByVal Certificado As CLS_CertificadoInfo) As String
            Return Convert.ToBase64String(IO.File.ReadAllBytes(Certificado.CertificateFile))
        End Function
#End Region

    End Class

End Namespace
