Imports DevExpress.XtraScheduler
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraReports
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturas
Imports System.ServiceModel
Imports System.Web
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports DevExpress.XtraEditors.Repository

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEM100011
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Required by the Windows Form Designer

    Friend WithEvents ChkVerificationBarButtonItem As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' WithEvents lets any method in this class with a Handles clause naming one of these Friend
    ''' fields receive its events. Assigning a new object to the field moves those handlers to the
    ''' new object, so replacing an item at runtime keeps its wiring.
    ''' </summary>
    Friend WithEvents ImportCFDRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImportCFDBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AddendaBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents InterfaseConfigBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents eFacturasWatcherBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintRulesBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GeneralConfigBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReceivedInvoicesBarButtonItem As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A RibbonPageGroup holds links to bar items within a ribbon page. An item shows up in the
    ''' group only through those links, not because a field exists.
    ''' </summary>
    Friend WithEvents ReceivedInvoicesRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SuppliersBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SuppliersRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ReiniciarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents InterfaseBetaConfigBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConcentradorBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EnvioConcentradorBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAddenda As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PendienteEnvioBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CFDIDalvatixBarButtonItem As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A RibbonPage is the ribbon tab that hosts page groups. A group appears on it only once the
    ''' group is added to the page's Groups collection.
    ''' </summary>
    Friend WithEvents UtilitiesRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents GeneralRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents AsistenteBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ManagerBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrefacturasFijasBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReselloBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CleanQRcodeBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RulersSendMailBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RetencionesFormButton As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RetencionesEmitidasFormButton As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbnbtnConfigAlmacen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbbtnSalidaInventarios As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CierreDiarioBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents InterfaseJalrozoBButtonItm As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' These BarSubItem fields are drop-down menus. Each shows only the items linked into it, so a
    ''' button must be added to a sub-item's links to appear inside that menu.
    ''' </summary>
    Friend WithEvents BarSubItem24 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem25 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem26 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem27 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem28 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem29 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem30 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem31 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem32 As DevExpress.XtraBars.BarSubItem
    ''' <summary>
    ''' Because these fields are Friend, any code in the same assembly can reach them, not just this
    ''' form. Renaming or removing one can break references outside this class as well as Handles
    ''' clauses inside it.
    ''' </summary>
    Friend WithEvents ParametrosUsoBarButtonItem As DevExpress.XtraBars.BarButtonItem

#Region "Private Variables"

#End Region

End Class
