Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.PROCNASA

''' <summary>
''' The invoice actions of 004 (eFacturasWinForms) on vouchers of the Dalvatix books.
''' </summary>
<Collection("Dalvatix")>
Public Class InvoicesTests

    ''' <summary>
    ''' Minimal voucher whose XML holds only the given addenda content inside a cfdi:Addenda
    ''' element.
    ''' </summary>
    Private Shared Function Cfd(ByVal Addenda As String) As CLS_ComprobanteInfo
        Return New CLS_ComprobanteInfo With {.FolioSeries = "AD", .FolioNumber = 1,
            .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Folio=""1""><cfdi:Addenda>" & Addenda & "</cfdi:Addenda></cfdi:Comprobante>"}
    End Function

    ''' <summary>
    ''' The addenda button checks the voucher's AMECE addenda against the schema embedded in 004.
    ''' </summary>
    <Fact>
    Public Sub AddendaIsCheckedAgainstTheEmbeddedAmeceSchema()
        ' A schema-valid addenda must not throw; reaching the next line is the assertion.
        CLS_Addenda.VerifyAddenda(Cfd("<requestForPayment type=""SimpleInvoiceType"" contentVersion=""1.3.1"" documentStructureVersion=""AMC7.1"" documentStatus=""ORIGINAL""><requestForPaymentIdentification /></requestForPayment>"))
        ' The same addenda with documentStatus NUEVO is rejected, with the "no es válida" message.
        Dim invalid As Exception = Assert.ThrowsAny(Of Exception)(Sub() CLS_Addenda.VerifyAddenda(Cfd("<requestForPayment type=""SimpleInvoiceType"" contentVersion=""1.3.1"" documentStructureVersion=""AMC7.1"" documentStatus=""NUEVO"" />")))
        Assert.Contains("no es válida", invalid.Message)
        ' An empty Addenda element counts as no addenda and gets a different message from an
        ' invalid one.
        Dim missing As Exception = Assert.ThrowsAny(Of Exception)(Sub() CLS_Addenda.VerifyAddenda(Cfd("")))
        Assert.Contains("no tiene addenda", missing.Message)
    End Sub

    ''' <summary>
    ''' A payment voucher stamped by the PAC is cancelled (a refused one: IssuingTests); only one not stamped
    ''' can be deleted.
    ''' </summary>
    <Fact>
    Public Sub PaymentIsCancelledAndOnlyAnUnstampedOneIsDeleted()
        ' Configuration, user and database check are set up first, because the business calls
        ' below depend on them.
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "prueba"}
        MOD_Funciones.VerifyDataBase()
        Dim bal As New CLS_ComprobanteBAL
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pagos" & Guid.NewGuid().ToString("N"))).FullName
        ' Ready returns the company that Done takes back once the stamped payment exists; the temp
        ' folder is removed afterwards.
        Dim company As Integer = Stamping.Ready(folder)
        Dim stamped As Integer = Stamping.Issued(DalvatixTests.NewSerie("P" & Guid.NewGuid().ToString("N").Substring(0, 6), New CLS_Book().GetId("eFact_Operaciones"))).Id
        Stamping.Done(folder, company)
        IO.Directory.Delete(folder, True)
        ' UUID "*" makes this the voucher the test treats as not stamped.
        Dim pending As Integer = bal.Save(New CLS_ComprobanteInfo With {.FolioSeries = "P", .FolioNumber = 2, .UUID = "*", .InvoiceDate = Today})
        Dim pagos As New CLS_InvoicesPagos

        pagos.CancelarPago(stamped.ToString(), False)
        Dim cancelled As CLS_ComprobanteInfo = bal.GetComprobante(New CLS_ComprobanteInfo With {.Id = stamped})
        Assert.True(cancelled.IsCancelled)
        Assert.Equal(Today, cancelled.CancelledOn.Date)

        ' Ids are passed comma-separated. Because the list includes a stamped one, the call
        ' throws, and the next line shows the pending voucher was not deleted either.
        Assert.ThrowsAny(Of Exception)(Sub() pagos.SuprimirPago(String.Format("{0},{1}", pending, stamped), False))
        Assert.NotNull(bal.GetComprobante(New CLS_ComprobanteInfo With {.Id = pending}))
        pagos.SuprimirPago(pending.ToString(), False)
        ' Deleted alone, the unstamped voucher can no longer be found.
        Assert.Null(bal.GetComprobante(New CLS_ComprobanteInfo With {.Id = pending}))
    End Sub

End Class
