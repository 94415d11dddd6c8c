Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports DevExpress.XtraBars

Partial Public Class xFEM100011
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region " Form Events & Methods"

    ''' <summary>
    ''' Handlers in this file have no bEnableEvents guard. Each one runs on every click, even while
    ''' a guarded action in the ribbon handlers has cleared the flag. Each handler either forwards
    ''' to a Perform routine or builds and shows a modal dialog itself.
    ''' </summary>
    Private Sub ListadoCertificadoBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ListadoCertificadoBButtonItm.ItemClick
        ' Most menu handlers pass Nothing to their Perform routine rather than this form. Whatever
        ' the routine does with that argument applies to every entry below built the same way.
        PerformListadoCertificado(Nothing)
    End Sub

    ''' <summary>
    ''' The seals-and-folios entry calls the folios and certificates web-service routine with
    ''' Nothing, so it gets no owner form from here.
    ''' </summary>
    Private Sub ListaSellosFoliosBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ListaSellosFoliosBButtonItm.ItemClick
        PerformProcesoWebServiceFoliosCertificados(Nothing)
    End Sub

    ''' <summary>
    ''' This SAT folios entry reaches PerformListadoSeries. The series button in the ribbon handlers
    ''' calls a different routine, PerformMenuSeriesClick, and passes Me to it.
    ''' </summary>
    Private Sub ListaFoliosSATBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ListaFoliosSATBButtonItm.ItemClick
        PerformListadoSeries(Nothing)
    End Sub

    ''' <summary>
    ''' This entry calls PerformReordenarReglasDeImpresionClick. The print-rules configuration entry
    ''' further down calls PerformReglasDeImpresionClick instead. The two print-rule entries
    ''' therefore reach different routines and can't be swapped by changing only their captions.
    ''' </summary>
    Private Sub ReglasImpresionBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReglasImpresionBButtonItm.ItemClick
        PerformReordenarReglasDeImpresionClick(Nothing)
    End Sub

    ''' <summary>
    ''' The ValidaNET and ReciboNET general-configuration entries call two separate routines, each
    ''' with Nothing. A change made to one is not picked up by the other.
    ''' </summary>
    Private Sub ConfigGralValidaNetBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfigGralValidaNetBButtonItm.ItemClick
        PerformMenuGeneralvALIDANETConfigClick(Nothing)
    End Sub

    Private Sub ConfigReciboNetBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfigReciboNetBButtonItm.ItemClick
        PerformMenuGeneralRECIBONETConfigClick(Nothing)
    End Sub

    ''' <summary>
    ''' The ValidaNET wizard entry hands the work to performAsistenteValidanet. The ReciboNET entry
    ''' below builds its dialog right here instead.
    ''' </summary>
    Private Sub AsistConfigInicialValidanetBButtonItm_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles AsistConfigInicialValidanetBButtonItm.ItemClick
        performAsistenteValidanet(Nothing)
    End Sub

    Private Sub AsistConfigInicialRecibonetBButtonItm_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles AsistConfigInicialRecibonetBButtonItm.ItemClick
        Dim dlg As New xFEC670012
        ' IsReciboNET must be set before ShowDialog so the wizard starts in ReciboNET mode. The
        ' ValidaNET wizard entry goes through performAsistenteValidanet, the same wizard.
        dlg.IsReciboNET = True
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' PerfomFacturacionFija takes no argument, so nothing about the calling form reaches it from
    ''' this entry.
    ''' </summary>
    Private Sub ImportacionExcelPrefacturasBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportacionExcelPrefacturasBButtonItm.ItemClick
        ' This Excel entry goes through PerfomFacturacionFija. The other Excel import entries open
        ' their own forms directly, so the two kinds of path do not share setup.
        PerfomFacturacionFija()
    End Sub

    ''' <summary>
    ''' The cancelled-invoices entry calls the cancelled-receipts routine,
    ''' PerformMenuRecibosCanceladosClick. The ribbon's Canceladas button uses
    ''' PerformMenuComprobantesCanceladosClick with Me and two empty strings instead.
    ''' </summary>
    Private Sub FacturasCanceladasBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasCanceladasBButtonItm.ItemClick
        PerformMenuRecibosCanceladosClick(Nothing)
    End Sub

    ''' <summary>
    ''' The first two received-invoice entries go through two different routines. The third and
    ''' fourth open xFEC630013 directly.
    ''' </summary>
    Private Sub FacturasRecibidasBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidasBButtonItm.ItemClick
        PerformReceivedInvoices(Nothing)
    End Sub

    Private Sub FacturasRecibidas2BButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidas2BButtonItm.ItemClick
        PerformReceivedInvoices2(Nothing)
    End Sub

    Private Sub InterfaseAlphamicrosBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles InterfaseAlphamicrosBButtonItm.ItemClick
        PerformInterfaseAlphaClick(Nothing)
    End Sub

    Private Sub NuevaPrefacturaBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles NuevaPrefacturaBButtonItm.ItemClick
        PerformOpenLantaRelImportForm(Nothing)
    End Sub

    ''' <summary>
    ''' PerformImportCfd is called here with Nothing and without the guard. The ImportCFD ribbon
    ''' button calls it with Me, inside the guard and the wait cursor. Any behaviour that depends on
    ''' the owner argument differs between the two paths.
    ''' </summary>
    Private Sub SelectEsquemaImportDocumentBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SelectEsquemaImportDocumentBButtonItm.ItemClick
        PerformImportCfd(Nothing)
    End Sub

    Private Sub ConfigReglasImpresionBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfigReglasImpresionBButtonItm.ItemClick
        PerformReglasDeImpresionClick(Nothing)
    End Sub

    ''' <summary>
    ''' The ribbon's print-format button calls a different routine,
    ''' PerformMenuFormatoImpresionClick(Me). That button and this entry do not share a code path.
    ''' </summary>
    Private Sub FormatosImpresionBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FormatosImpresionBButtonItm.ItemClick
        PerformFormatosDeImpresion(Nothing)
    End Sub

    Private Sub FacturasRecibidas3BButtonItm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidas3BButtonItm.ItemClick

        ' Each received-invoice entry opens the received vouchers' screen. A new instance is built
        ' on every click, and ShowDialog blocks the ribbon until it closes.
        Dim dlg As xFEC630013
        dlg = New xFEC630013()
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' No property is set before ShowDialog. This entry and the one above therefore open xFEC630013
    ''' in the same starting state.
    ''' </summary>
    Private Sub FacturasRecibidas4BButtonItm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasRecibidas4BButtonItm.ItemClick
        Dim dlg As xFEC630013
        dlg = New xFEC630013()
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' This form is opened without Using. It is also not disposed in this handler once ShowDialog
    ''' returns.
    ''' </summary>
    Private Sub ImportacionPrefacturasExcelBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportacionPrefacturasExcelBButtonItm.ItemClick
        Dim dlg As xFEC640010
        dlg = New xFEC640010
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' The method name and its Handles clause name different items. Only the Handles clause,
    ''' ImportArchivoExcelMiveViaBButtonItm, decides which button runs this code, so renaming the
    ''' method changes nothing.
    ''' </summary>
    Private Sub ImportArchivoExcelOpenNAudioBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportArchivoExcelMiveViaBButtonItm.ItemClick
        Dim dlg As xFEC640011
        dlg = New xFEC640011
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' The same mismatch applies here. The click comes from ImportArchivosExcelBellaLiaBButtonItm,
    ''' whatever the method is called.
    ''' </summary>
    Private Sub ImportArchivosExcelDigitalWorksBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportArchivosExcelBellaLiaBButtonItm.ItemClick
        Dim dlg As xFEC650011
        dlg = New xFEC650011
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' The three interface import entries each open their own form type. They pass nothing and
    ''' share no state through this handler.
    ''' </summary>
    Private Sub ImportacionFacturasExcelInterfaseBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportacionFacturasExcelInterfaseBButtonItm.ItemClick
        Dim dlg As xFEC640013
        dlg = New xFEC640013
        dlg.ShowDialog()
    End Sub

    Private Sub ImportacionFacturasExcelInterfaseTMPBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportacionFacturasExcelInterfaseTMPBButtonItm.ItemClick
        Dim dlg As xFEC750013
        dlg = New xFEC750013
        dlg.ShowDialog()
    End Sub

    Private Sub ImportacionFacturasExcelInterfase2018BButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportacionFacturasExcelInterfase2018BButtonItm.ItemClick
        Dim dlg As xFEC780010
        dlg = New xFEC780010
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' This handler is wired to FacturasEmitidasSelneliaBButtonItm, not to the item its method name
    ''' suggests.
    ''' </summary>
    Private Sub FacturasEmitidasDicasBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasEmitidasSelneliaBButtonItm.ItemClick
        Dim dlg As xFEC540110
        dlg = New xFEC540110
        dlg.ShowDialog()
    End Sub

    Private Sub PendientesEmitirBelsarelBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PendientesEmitirBelsarelBButtonItm.ItemClick

        ' No view is set here, so xFEC500110 opens with whatever defaults it gives itself. The
        ' only entry that sets a view is the one that fills ViewOperation and ViewSeries.
        Dim dlg As xFEC500110
        dlg = New xFEC500110()
        dlg.ShowDialog()

    End Sub

    Private Sub PendientesEmitirGalbedexBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PendientesEmitirGalbedexBButtonItm.ItemClick

        Dim dlg As xFEC500110
        dlg = New xFEC500110()
        ' Set both views before ShowDialog so the screen already has them when it loads. Whatever
        ' Operation and Series hold at click time is passed on as is, including Nothing.
        dlg.ViewOperation = Operation
        dlg.ViewSeries = Series
        dlg.ShowDialog()

    End Sub

    Private Sub EstacionamientoGarberexBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles EstacionamientoGarberexBButtonItm.ItemClick

        ' This entry is the same as the pending-issue one above. It opens the same form type with
        ' no properties set.
        Dim dlg As xFEC500110
        dlg = New xFEC500110()
        dlg.ShowDialog()

    End Sub

    Private Sub BrisavanRegencyMeridaBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BrisavanRegencyMeridaBButtonItm.ItemClick

        ' As New declares and builds the dialog in one step. The result is the same as the
        ' two-line form used in the other handlers.
        Dim dlg As New xFEC500110
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' xFEC820010 is shown without a SourceDataFrom value. The other connector entries choose a
    ''' source before showing their form.
    ''' </summary>
    Private Sub ConectorValidaNetSAPEvnerenBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorValidaNetSAPEvnerenBButtonItm.ItemClick
        Dim dlg As xFEC820010
        dlg = New xFEC820010()
        dlg.ShowDialog()
    End Sub

    Private Sub ConectorValidaNetAlbedorBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorValidaNetAlbedorBButtonItm.ItemClick
        ' These three connector entries open the same form and differ only by SourceDataFrom. The
        ' initializer sets it before ShowDialog, so the form's load logic sees the chosen source.
        Dim dlg As New xFEC820110 With {.SourceDataFrom = xFEC820110.TypeSource.ValidaNet}
        dlg.ShowDialog()
    End Sub

    Private Sub ConectorDalvatixAlbedorBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorDalvatixAlbedorBButtonItm.ItemClick
        Dim dlg As New xFEC820110 With {.SourceDataFrom = xFEC820110.TypeSource.Dalvatix}
        dlg.ShowDialog()
    End Sub

    Private Sub ConectorReciboNetAlbedorBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorReciboNetAlbedorBButtonItm.ItemClick
        Dim dlg As New xFEC820110 With {.SourceDataFrom = xFEC820110.TypeSource.ReciboNet}
        dlg.ShowDialog()
    End Sub

    Private Sub ConectorValidaNetDorvovikBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConectorValidaNetDorvovikBButtonItm.ItemClick

        ' TypeSource here is qualified by xFEC820210, not by xFEC820110. Moving an entry between
        ' the two forms also means changing the enum qualifier.
        Dim dlg As New xFEC820210 With {.SourceDataFrom = xFEC820210.TypeSource.ValidaNet}
        dlg.ShowDialog()

    End Sub

    Private Sub AcualizacionSellosFoliosSATBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AcualizacionSellosFoliosSATBButtonItm.ItemClick
        ' This entry runs PerformMenuProcesoFacturasRecibidas, the received-invoices process, not
        ' a folio-specific routine.
        PerformMenuProcesoFacturasRecibidas(Nothing)
    End Sub

    ''' <summary>
    ''' PerformDownloadCertificates, PerformFacturasDeCreditos and ExecuteValidaNETChk are called
    ''' with no arguments. They therefore get no owner form from these entries.
    ''' </summary>
    Private Sub DescargaCertificadosBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DescargaCertificadosBButtonItm.ItemClick

        PerformDownloadCertificates()

    End Sub

    Private Sub FacturasCreditosBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles FacturasCreditosBButtonItm.ItemClick
        PerformFacturasDeCreditos()
    End Sub

    Private Sub CHKValidaNetBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CHKValidaNetBButtonItm.ItemClick
        ExecuteValidaNETChk()
    End Sub

    ''' <summary>
    ''' Nothing goes in as the owner here. The ribbon's AntPendXEmit button calls the same routine
    ''' with Me and two empty strings, so the two entries differ in both owner and filter values.
    ''' </summary>
    Private Sub AnticiposPendientesEmitirBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AnticiposPendientesEmitirBButtonItm.ItemClick
        ' The same Operation and Series fields feed this menu as well, so changing either field
        ' affects both pending-issue paths.
        PerformMenuAnticiposPendientesEmitirClick(Nothing, Operation, Series)
    End Sub

    Private Sub MonitorInterfaseBButtonItm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles MonitorInterfaseBButtonItm.ItemClick

        ' A new monitor dialog is built on each click. ShowDialog keeps the ribbon blocked until
        ' it is closed.
        Dim dlg As xFEC760010
        dlg = New xFEC760010()
        dlg.ShowDialog()

    End Sub

    Private Sub ParametrosUsoBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ParametrosUsoBarButtonItem.ItemClick
        ' The "DJ" code is passed unchanged to PerformParamDalvatix, which decides what it
        ' selects.
        PerformParamDalvatix("DJ")
    End Sub

#End Region

End Class
