' Declares the ribbon form's controls (bars, ribbon pages and groups, command buttons, the subset
' grid and view, a splash screen manager and a timer) and the state it keeps about one subset, its
' filters, schedule settings and signing cycle. The class is a partial class whose Dispose
' releases the designer's component container before handing off to the base form. One property
' keeps the grid's check-mark selection in step with the SubsetWinForms helper, so both read the
' same checked rows.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Common

Namespace eBook.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xEBC560012_old
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization, and only
        ' when the container was created, since it stays Nothing if no component was ever added to
        ' it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last, after this form's own components, whichever way the
        ' method was reached.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The four dock controls line the form's edges and host any bars docked there, such as
    ''' FilterBar.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Repository items are editor templates that grids or bar items use for in-place editing, not
    ''' controls placed on the form.
    ''' </summary>
    Friend WithEvents ProgressRepositoryItemProgressBar As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents FilterBar As DevExpress.XtraBars.Bar
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents SelectAllRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents SubsetGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents AddBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SubsetRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents PrincipalRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ToolsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ProcessesRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents EditBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SendEmailBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FilterBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DeleteBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents UpdateBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SignDocumentBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DescartarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TerminarCicloBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RegistrarLlamadaBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CalendarizarSeguimientoBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents HistoralSeguimientosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SeguimientoRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SubSetGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FirmaXLoteBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FirmasPorLoteBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Timer As System.Windows.Forms.Timer

    ''' <summary>
    ''' This is the backing field for TempGridCheckMarksSelection; assigning it directly bypasses
    ''' the copy to SubsetWinForms.
    ''' </summary>
    Dim m_GridCheckMarksSelection As GridCheckMarksSelection

    ''' <summary>
    ''' The check marks of a multi-select subset, made once its grid has its columns (and again after
    ''' each reload); each one is handed on to SubsetWinForms, which reads the checked rows from it.
    ''' </summary>
    Private Property TempGridCheckMarksSelection As GridCheckMarksSelection
        Get
            Return m_GridCheckMarksSelection
        End Get
        Set(value As GridCheckMarksSelection)
            m_GridCheckMarksSelection = value
            ' If SubsetWinForms is still Nothing, the value stays only in the field, and this
            ' setter will not pass it on once the helper exists.
            If SubsetWinForms IsNot Nothing Then SubsetWinForms.TempGridCheckMarksSelection = value
        End Set
    End Property


    ''' <summary>
    ''' VB names are case-insensitive, so CLS_SubSet and CLS_Subset on the next line are the same
    ''' identifier; the full namespace picks the business-layer type here.
    ''' </summary>
    Dim m_SubsetBAL As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
    Dim SubsetWinForms As CLS_Subset
    Dim SubsetDataTable As DataTable
    Dim m_ScheduleConfigInfo As CLS_ScheduleConfigInfo

    Dim gf As CLS_GruposFirmantesInfo

    Dim m_SubSetId As Integer
    Dim m_Subset As CLS_SubsetInfo
    ''' <summary>
    ''' A Hashtable holds its keys and values as Object, so callers must cast what they read back
    ''' from it.
    ''' </summary>
    Dim m_FilterParameters As Hashtable
    Dim m_AllowEditLayout As Boolean


    'Tipo de Firmas: 
    '1.-  Firmas Normales
    '2.- Firmas Por Lote
    Public m_TipoFirma As Integer
    ''' <summary>
    ''' This holds the signing-cycle data alongside the m_TipoFirma mode described above.
    ''' </summary>
    Dim m_CicloFirmasInfo As CLS_CicloDeFirmasInfo
    'Variables para manejo de lotes y grupos de firmas
    Public m_GrupoFirmanteId As Integer
End Class
End Namespace
