Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace BusinessLayer.AssemblyStructures

    ''' <summary>
    ''' The invoicing module (eFacturas): its name, which the licence check is asked about, and the
    ''' books it declares.
    ''' </summary>
    Public Class CLS_eFacturacion
        Inherits CLS_AssemblyStructure

        Public Overrides Function GetAssemblyName() As String
            Return MOD_Funciones.AssemblyName
        End Function

        Public Overrides Function GetAssemblyDescription() As String
            Return "Módulo de Facturación Electrónica."
        End Function

        ''' <summary>
        ''' The delivery offices (Oficinas de entrega): whom an operation is delivered to, with the
        ''' fields the operation books keep of it (EntregarA…).
        ''' </summary>
        Private Shared ReadOnly DeliveryInfoBook As New DataLayer.CLS_DalvatixBook("efact_DeliveryInfo", "Información de entrega", "NombreComercial", "RazonSocial",
                                                                                    "Calle", "Colonia", "Estado", "Pais")

        Public Overrides Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
            Dim name As String = GetAssemblyName()
            Dim books As New List(Of CLS_BookStructure) From {
                New Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_TipoComprobanteBAL().GetTipoOperacionBookStructure(),
                New CLS_SerieBAL().GetSeriesBookStructure(name),
                New CLS_CompaniaBAL().GetCompanyInfobookStructure(name),
                New CLS_SucursalBAL().GetSucursalesBookStructure(name),
                New Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_CertificadoBAL().GetCertificateBookStructure(name),
                New CLS_MailTemplateBAL().GetEmailBookStructure(name),
                New CLS_GeneralConfigBAL().GetBookStructure(name),
                New CLS_QRCodeBAL().GetBookStructure(name),
                New Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_PrintTemplateBAL().GetPrintTemplatesBookStructure(name),
                New Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_PrintRuleBAL().GetPrintRulesBookStructure(name),
                New CLS_AddendaBAL().GetBookStructure(name),
                New CLS_AddendaTypeBAL().GetBookStructure(name),
                New CLS_EmailRulerBAL().GetBookStructure(name),
                CLS_ConfiguracionPacBAL.GetBookStructure(name),
                New CLS_FoliosControlBAL().GetBookStructure(name),
                CLS_ConcentradorBAL.GetBookStructure(name),
                New Client().GetClientsBookStructure(name),
                New CLS_ProductBAL().GetBookStructure(name),
                New CLS_SupplierBAL().GetBookStructure(name),
                DeliveryInfoBook.GetBookStructure(name)}
            books.AddRange(New CLS_ComprobanteBAL().GetBookStructures(name))
            books.Add(New Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL().GetBookStructure(name))
            books.Add(New CLS_RetencionesBAL().GetBookStructure(name))
            Return books
        End Function

        ''' <summary>
        ''' The installation: the module's books, then what the main menu opens over them when missing:
        ''' the subsets of the payments issued and received (the vouchers of type P only) and of the
        ''' withholdings issued, and the withholdings' integrator.
        ''' </summary>
        Public Overrides Function ExecuteAssemblyBookStructure() As Integer
            Dim result As Integer = MyBase.ExecuteAssemblyBookStructure()
            Dim books As New CLS_Book
            Dim retenciones As Integer = books.GetId("eFact_Retenciones")
            Const pagos As String = "CFDXML LIKE '%TipoDeComprobante=""P""%'"
            VerifySubset("RecepcionPagoSubset", "Pagos emitidos", books.GetId(CLS_ComprobanteBAL.IssuedKey), pagos)
            VerifySubset("RecepcionPagoRecibidosSubset", "Pagos recibidos", books.GetId(CLS_ComprobanteBAL.ReceivedKey), pagos)
            VerifySubset("SubSet-RetencionGeneradaView", "Retenciones emitidas", retenciones)
            Call New CLS_IntegradorConfigBAL().GetOrCreate("eIntegradorRetenciones", retenciones)
            Return result
        End Function

        Private Shared Sub VerifySubset(ByVal Code As String, ByVal Title As String, ByVal BookId As Integer, Optional ByVal Filter As String = "")
            Dim subsets As New CLS_SubSet
            If subsets.GetSubSetConfiguration(Code) Is Nothing Then
                subsets.Save(New CLS_SubsetInfo With {.Code = Code, .Title = Title, .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book, .SourceId = BookId,
                                                      .Filter = Filter, .DisplayExcelButton = True, .DisplayPreviewButton = True})
            End If
        End Sub

        ''' <summary>
        ''' The OpenSSL library the seals are made with: here the Debian package openssl, which must
        ''' be installed (its program on the PATH); nothing is downloaded.
        ''' </summary>
        Public Shared Sub InstallOpenSSLLibrary()
            Dim path As String = If(Environment.GetEnvironmentVariable("PATH"), "")
            For Each folder As String In path.Split(IO.Path.PathSeparator)
                If folder <> "" AndAlso (IO.File.Exists(IO.Path.Combine(folder, "openssl")) OrElse IO.File.Exists(IO.Path.Combine(folder, "openssl.exe"))) Then Exit Sub
            Next
            Throw New Exception("CLS_eFacturacion.InstallOpenSSLLibrary: No se encuentra OpenSSL; instale el paquete openssl.")
        End Sub

        ''' <summary>
        ''' Runs the openssl program with the arguments (Input, when given, as its standard input) and
        ''' gives what it wrote; its message when it fails.
        ''' </summary>
        Public Shared Function RunOpenSSL(ByVal Arguments As String, Optional ByVal Input As Byte() = Nothing) As Byte()
            InstallOpenSSLLibrary()
            Dim start As New Diagnostics.ProcessStartInfo("openssl", Arguments) With {.UseShellExecute = False, .RedirectStandardInput = True,
                                                                          .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p As Diagnostics.Process = Diagnostics.Process.Start(start)
                Dim errors = p.StandardError.ReadToEndAsync()
                If Input IsNot Nothing Then p.StandardInput.BaseStream.Write(Input, 0, Input.Length)
                p.StandardInput.Close()
                Using output As New IO.MemoryStream
                    p.StandardOutput.BaseStream.CopyTo(output)
                    p.WaitForExit()
                    If p.ExitCode <> 0 Then Throw New Exception("OpenSSL: " & errors.Result.Trim())
                    Return output.ToArray()
                End Using
            End Using
        End Function

    End Class

    ''' <summary>
    ''' The validation of received vouchers (ValidaNET): the books it works on.
    ''' </summary>
    Public Class CLS_ChkValidaNet
        Inherits CLS_AssemblyStructure

        Public Overrides Function GetAssemblyName() As String
            Return "ValidaNET"
        End Function

        Public Overrides Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
            Dim books As New List(Of CLS_BookStructure) From {
                New CLS_CompaniaBAL().GetCompanyInfobookStructure(GetAssemblyName()),
                New CLS_GeneralConfigBAL().GetBookStructure(GetAssemblyName()),
                New CLS_QRCodeBAL().GetBookStructure(GetAssemblyName())}
            books.AddRange(New CLS_ComprobanteBAL().GetBookStructures(GetAssemblyName()))
            Return books
        End Function

    End Class

End Namespace
