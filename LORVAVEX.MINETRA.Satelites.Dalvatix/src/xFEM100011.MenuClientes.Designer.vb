Partial Class xFEM100011
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents FacturasRecibidas4BButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionPrefacturasExcelBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportArchivoExcelMiveViaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportArchivosExcelBellaLiaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionFacturasExcelInterfaseBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionFacturasExcelInterfaseTMPBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionFacturasExcelInterfase2018BButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasEmitidasSelneliaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PendientesEmitirBelsarelBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PendientesEmitirGalbedexBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EstacionamientoGarberexBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BrisavanRegencyMeridaBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MonitorInterfaseBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorValidaNetSAPEvnerenBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorValidaNetAlbedorBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorDalvatixAlbedorBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorReciboNetAlbedorBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConectorValidaNetDorvovikBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AcualizacionSellosFoliosSATBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DescargaCertificadosBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasCreditosBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CHKValidaNetBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AnticiposPendientesEmitirBButtonItm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ClientesMenuBSubItm As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem12 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem13 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem14 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem15 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem16 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem17 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem18 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem19 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem20 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem21 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem22 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonPage4 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarSubItem23 As DevExpress.XtraBars.BarSubItem
End Class
