Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.PROCNASA

''' <summary>
''' 004's CFD import screen (xFEC610010) as the main form's "Importación de CFDs" opens it: files picked
''' in the file dialog, checked against the default schema (the embedded Amece.xsd) and the checked
''' ones imported into the vouchers of the direction chosen. Behind the licence check, as ScreenTest.
''' </summary>
<Collection("GUI")>
Public Class CfdImportTests
    Inherits ScreenTest

    Private Shared Sub Press(ByVal Dialog As Form, ByVal Text As String)
        ' Button captions may carry a mnemonic marker, so "&Open" is matched as "Open"; First
        ' throws if no button matches, which fails the test instead of silently skipping the
        ' press.
        Descendants(Dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = Text).PerformClick()
    End Sub

    ''' <summary>
    ''' Writes a stamped CFDI 3.3 with fixed amounts into the test's Folder and returns its path.
    ''' Uuid goes into the stamp so the imported voucher can be looked up later. Status becomes the
    ''' addenda's documentStatus, the one attribute that makes a file pass or fail the schema here.
    ''' </summary>
    Private Function Cfdi(ByVal Name As String, ByVal Uuid As String, ByVal Status As String) As String
        Dim file As String = Path.Combine(Folder, Name)
        IO.File.WriteAllText(file, "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Version=""3.3"" Serie=""R"" Folio=""77"" Fecha=""2024-03-05T10:00:00"" SubTotal=""100.00"" Total=""116.00"" Moneda=""MXN"">" &
            "<cfdi:Emisor Rfc=""PRO010101AAA"" Nombre=""Proveedor"" /><cfdi:Receptor Rfc=""EMP010101AAA"" Nombre=""Empresa"" />" &
            "<cfdi:Impuestos TotalImpuestosTrasladados=""16.00""><cfdi:Traslados><cfdi:Traslado Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""0.160000"" Importe=""16.00"" /></cfdi:Traslados></cfdi:Impuestos>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" UUID=""" & Uuid & """ FechaTimbrado=""2024-03-05T10:05:00"" /></cfdi:Complemento>" &
            "<cfdi:Addenda><requestForPayment type=""SimpleInvoiceType"" contentVersion=""1.3.1"" documentStructureVersion=""AMC7.1"" documentStatus=""" & Status & """ /></cfdi:Addenda></cfdi:Comprobante>")
        Return file
    End Function

    ''' <summary>
    ''' Received CFDs: two files picked, the one whose addenda breaks the schema marked invalid with its
    ''' error, the valid one checked and imported as a received voucher.
    ''' </summary>
    <Fact>
    Public Sub CheckedValidCfdIsImportedAsAReceivedVoucher()
        ' Upper-cased because the same string is written into the stamp and later passed to
        ' GetComprobante, so both sides match exactly.
        Dim uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        WithDialogs(AddressOf Member(Of BarItem)(Main, "ImportCFDBarButtonItem").PerformClick,
                  Sub(selector)
                      ' Index 1 is the direction choice that ends in the received-CFD book
                      ' asserted at the end of the test.
                      CType(selector, Forms.Generic.xFrmSimpleComboSelector).ComboBoxEdit.SelectedIndex = 1
                      selector.DialogResult = DialogResult.OK
                  End Sub)
        ' Single also asserts that the menu click opened exactly one import screen.
        Dim screen As xFEC610010 = Application.OpenForms.OfType(Of xFEC610010)().Single()
        ' The valid file uses documentStatus ORIGINAL and the tracked uuid. The invalid one gets
        ' NUEVO and a throwaway GUID, so only the valid file can be found afterwards.
        For Each file As String In {Cfdi("valido.xml", uuid, "ORIGINAL"), Cfdi("invalido.xml", Guid.NewGuid().ToString(), "NUEVO")}
            WithDialogs(AddressOf Member(Of BarItem)(screen, "bbtnFile").PerformClick,
                      Sub(dialog)
                          ' The file-name entry is taken as the first combo box with empty text,
                          ' and the full path is typed into it.
                          Descendants(dialog).OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = file
                          Press(dialog, "Open")
                      End Sub)
        Next
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        ' One grid row per picked file, before any validation.
        Assert.Equal(2, view.RowCount)

        ' Validation may raise a dialog; it is closed so the grid results can be read.
        WithDialogs(AddressOf Member(Of BarItem)(screen, "bbtnValidate").PerformClick, Sub(dialog) dialog.Close())

        ' Both names end in "valido.xml", because "invalido.xml" ends with it too, so the second
        ' condition is what tells them apart. If row 1 is valido.xml, the result is 1.
        Dim valid As Integer = Enumerable.Range(0, 2).Single(Function(h) view.GetRowCellValue(h, "CfdFileName").ToString().EndsWith("valido.xml") AndAlso Not view.GetRowCellValue(h, "CfdFileName").ToString().EndsWith("invalido.xml"))
        Assert.True(CBool(view.GetRowCellValue(valid, "IsValid")))
        ' With exactly two rows, the other row is 1 - valid, so valid 0 gives 1 and valid 1 gives
        ' 0.
        Assert.False(CBool(view.GetRowCellValue(1 - valid, "IsValid")))
        Assert.Equal("Error", view.GetRowCellValue(1 - valid, "ResultMessage"))
        ' The row error must name the attribute that broke the schema, the NUEVO status.
        Assert.Contains("documentStatus", view.GetDataRow(1 - valid).GetColumnError("ResultMessage"))

        ' Only the valid row is checked, so the save imports just that file.
        view.SetRowCellValue(valid, view.Columns("CheckMarkSelection"), True)
        Dim said As New List(Of String)
        WithDialogs(AddressOf Member(Of BarItem)(screen, "bbtnSave").PerformClick,
                  Sub(dialog)
                      said.Add(MessageText(dialog))
                      ' Every message is recorded. A Yes/No confirmation is answered Yes and any
                      ' other dialog is closed.
                      If Descendants(dialog).OfType(Of Button)().Any(Function(b) b.Text.Replace("&", "") = "Yes") Then Press(dialog, "Yes") Else dialog.Close()
                  End Sub)
        ' The screen is closed before the stored voucher is read back.
        screen.Close()

        Assert.Contains(said, Function(s) s.Contains("importados correctamente"))
        Dim imported As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(uuid)
        Assert.Equal(New CLS_Book().GetId("eFact_ReceivedCFD"), imported.ComprobanteBookId)
        Assert.Equal({"PRO010101AAA", "R"}, {imported.EmisorRFC, imported.FolioSeries})
        ' The values expected here are those written by Cfdi: folio 77, Total 116 and the 16.00
        ' transfer tax as IVA.
        Assert.Equal({77D, 116D, 16D}, {imported.FolioNumber, imported.Total, imported.Iva})
    End Sub

    ''' <summary>
    ''' A CFD 2.2 (lower-case attributes, IVA by name and rate in percent) imported as issued goes to the
    ''' issued vouchers with its values.
    ''' </summary>
    <Fact>
    Public Sub Cfd22IsImportedAsAnIssuedVoucher()
        ' Import goes straight through the business layer with no screen, as issued. ImportCFD
        ' returns the new voucher's id.
        Dim id As Integer = New CLS_ComprobanteBAL().ImportCFD("<Comprobante xmlns=""http://www.sat.gob.mx/cfd/2"" version=""2.2"" serie=""E"" folio=""9"" fecha=""2011-05-02T09:00:00"" " &
            "noAprobacion=""12345"" subTotal=""50.00"" total=""58.00""><Emisor rfc=""EMP010101AAA"" nombre=""Empresa"" /><Receptor rfc=""CLI010101AAA"" />" &
            "<Impuestos totalImpuestosTrasladados=""8.00""><Traslados><Traslado impuesto=""IVA"" tasa=""16.00"" importe=""8.00"" /></Traslados></Impuestos></Comprobante>",
            CLS_ComprobanteInfo.eCFDDirection.Emitidas)

        Dim issued As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(New CLS_ComprobanteInfo With {.Id = id})
        Assert.Equal({"2.2", "E", "EMP010101AAA", "CLI010101AAA"}, {issued.Version, issued.FolioSeries, issued.EmisorRFC, issued.ReceptorRfc})
        ' noAprobacion 12345 becomes FolioApprovalNumber. The IVA tax rate written as tasa 16.00
        ' is read as 16.
        Assert.Equal({9D, 12345D, 58D, 8D, 16D}, {issued.FolioNumber, issued.FolioApprovalNumber, issued.Total, issued.Iva, issued.TasaIVA})
    End Sub

End Class
