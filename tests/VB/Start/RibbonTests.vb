Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA

' The tests share the program's one GLOBAL.CONFIG and the stand-ins' files (the SAT's FTP folder), so their
' collections run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The handlers of the main form's ribbon and application menu, one test per group of items, each
''' reaching the first-commit screens of its group. Behind the licence check, as ScreenTest shows the
''' main form (Load signs in and checks the licence, whose refusal ends the process).
''' </summary>
<Collection("GUI")>
Public Class RibbonTests
    Inherits ScreenTest

    ''' <summary>
    ''' A series for the menus that need one configured (ValidaSeries).
    ''' </summary>
    Private Sub NewSerie()
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
    End Sub

    ''' <summary>
    ''' Clicks the ribbon or menu item and gives the form of type T it opened, as a child of the main
    ''' form, a window of its own or a dialog; Look sees it before it is closed. Any other dialog on
    ''' the way is handed to Answer (closed when none is given), its caption kept for the message.
    ''' </summary>
    Private Overloads Function Click(Of T As Form)(ByVal itemName As String, Optional ByVal answer As Action(Of Form) = Nothing, Optional ByVal look As Action(Of T) = Nothing) As T
        Return Opens(Of T)(itemName, AddressOf Member(Of BarItem)(Main, itemName).PerformClick, answer, look)
    End Function

    Private Shared Function Opens(Of T As Form)(ByVal what As String, ByVal act As Action, Optional ByVal answer As Action(Of Form) = Nothing, Optional ByVal look As Action(Of T) = Nothing) As T
        Dim seen As T = Nothing
        Dim others As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                        If TypeOf dialog Is T Then
                            seen = CType(dialog, T)
                            If look IsNot Nothing Then look(seen)
                            dialog.Close()
                        ElseIf answer IsNot Nothing AndAlso Not others.Contains(dialog.Text) Then
                            others.Add(dialog.Text)
                            answer(dialog)
                        Else
                            others.Add(dialog.Text)
                            dialog.Close()
                        End If
                    Next
                End Sub
            timer.Start()
            act()
            Application.DoEvents()
        End Using
        If seen Is Nothing Then
            seen = Application.OpenForms.OfType(Of T)().FirstOrDefault()
            Assert.True(seen IsNot Nothing, String.Format("{0} did not open {1} (dialogs: {2})", what, GetType(T).Name, String.Join(", ", others)))
            If look IsNot Nothing Then look(seen)
            seen.Close()
        End If
        Return seen
    End Function

    ''' <summary>
    ''' Catalogues (A. Empresa): the book editor on the company book.
    ''' </summary>
    <Fact>
    Public Sub CatalogueOpensItsBookInTheBookEditor()
        Assert.Equal(New CLS_Book().GetId("eFact_CompanyInfo"), Click(Of eBook.xEBC110014)("rbbtnEmpresa").BookId)
    End Sub

    ''' <summary>
    ''' SAT seals and folios (T. Actualización de Sellos y Folios del SAT).
    ''' </summary>
    <Fact>
    Public Sub SatSealsAndFoliosOpenTheirSchedule()
        Click(Of xFEC720010)("AcualizacionSellosFoliosSATBButtonItm")
    End Sub

    ''' <summary>
    ''' Print formats (W. Formatos Impresión).
    ''' </summary>
    <Fact>
    Public Sub PrintFormatsOpenTheirList()
        Click(Of xFEC710011)("FormatosImpresionBButtonItm")
    End Sub

    ''' <summary>
    ''' The general configuration assistant (O. Asistente Configuracion General) opens the parameters screen.
    ''' </summary>
    <Fact>
    Public Sub GeneralConfigurationAssistantOpensTheParametersScreen()
        Click(Of xFEC790010)("AsistenteBarButtonItem")
    End Sub

    ''' <summary>
    ''' Addenda configuration (H. Configuración Addenda).
    ''' </summary>
    <Fact>
    Public Sub AddendaConfigurationOpensThePrintFilters()
        Click(Of xFEC700010)("BarButtonItemAddenda")
    End Sub

    ''' <summary>
    ''' Invoicing: pending to send (the 007 list, with a series configured) and the import to pre-invoices.
    ''' </summary>
    <Fact>
    Public Sub InvoicingOpensPendingToSendAndImportToPreInvoices()
        NewSerie()
        Click(Of xFEC510010)("PendienteEnvioBarButtonItem")
        Click(Of xFEC640013)("ImportBarButtonItem")
    End Sub

    ''' <summary>
    ''' Imports: each Excel import of the menu, and the CFD import after its direction is picked.
    ''' </summary>
    <Fact>
    Public Sub ImportsOpenTheirScreens()
        Click(Of xFEC640010)("ImportacionPrefacturasExcelBButtonItm")
        Click(Of xFEC640013)("ImportacionFacturasExcelInterfaseBButtonItm")
        Click(Of xFEC750013)("ImportacionFacturasExcelInterfaseTMPBButtonItm")
        Click(Of xFEC780010)("ImportacionFacturasExcelInterfase2018BButtonItm")
        Dim import As eFacturasWinForms.xFEC610010 = Click(Of eFacturasWinForms.xFEC610010)("ImportCFDBarButtonItem",
            Sub(selector)
                CType(selector, Forms.Generic.xFrmSimpleComboSelector).ComboBoxEdit.SelectedIndex = 1
                selector.DialogResult = DialogResult.OK
            End Sub)
        Assert.Equal(CLS_ComprobanteInfo.eCFDDirection.Recibidas, import.CFDDirection)
    End Sub

    ''' <summary>
    ''' Queries: issued and cancelled invoices (the cancelled ReciboNET ones marked as such).
    ''' </summary>
    <Fact>
    Public Sub QueriesOpenIssuedAndCancelledInvoices()
        NewSerie()
        Click(Of xFEC540010)("rbbtnEmitidas")
        Assert.False(Click(Of xFEC550010)("rbbtnCanceladas").IsReciboNET)
        Assert.True(Click(Of xFEC550010)("FacturasCanceladasBButtonItm").IsReciboNET)
    End Sub

    ''' <summary>
    ''' SAT file, stock exits, sending a CFD, daily close and rebuilding pre-invoices.
    ''' </summary>
    <Fact>
    Public Sub ProcessesOpenTheirScreens()
        NewSerie()
        Click(Of xFEC560010)("rbbtnSatFile")
        Click(Of xFEC760010)("rbbtnSalidaInventarios")
        Click(Of xFEC760010)("MonitorInterfaseBButtonItm")
        Click(Of xFEP110010)("SendCFD2CustomerBarButtonItem")
        Click(Of xFEP140010)("CierreDiarioBarButtonItem")
        Click(Of xFEP140010)("ReconstruirPrefacturaBarButtonItem")
    End Sub

    ''' <summary>
    ''' Parameters in use: the program's parameters (My.Resources.ParametrosDalvatix) in its grid.
    ''' </summary>
    <Fact>
    Public Sub ParametersInUseShowTheProgramsParameters()
        Dim parameters As DataTable = Nothing
        Click(Of xFEC790010)("ParametrosUsoBarButtonItem",
                             look:=Sub(screen) parameters = CType(CType(screen.Controls.Find("ParamGridControl", True).Single(), GridControl).DataSource, DataTable))
        Assert.Contains(parameters.Rows.Cast(Of DataRow)(), Function(r) r("Parameter").ToString() = "login")
        Assert.Contains(parameters.Rows.Cast(Of DataRow)(), Function(r) r("Parameter").ToString() = "URLDOC=")
    End Sub

    ''' <summary>
    ''' The visible "Descargar Catalogos del SAT" button loads the SAT's catalogue workbook into its books.
    ''' </summary>
    <Fact>
    Public Sub DownloadSatCataloguesButtonLoadsTheCatalogues()
        Dim sheet As New DataTable("c_Moneda")
        sheet.Columns.Add("c_Moneda")
        sheet.Columns.Add("Descripcion")
        sheet.Rows.Add("MXN", "Peso Mexicano")
        BusinessLayer.CLS_Excel.Save2ExcelFile(sheet, IO.Path.Combine(Environment.GetEnvironmentVariable("SAT_FTP_DIR"), "catalogos", "catCFDI.xlsx"))
        Member(Of BarItem)(Main, "BarButtonItem3").PerformClick()
        Assert.Equal("Peso Mexicano", DataAccess.SqlHelper.ExecuteScalar("SELECT Descripcion FROM SAT_c_Moneda WHERE Clave = 'MXN'", [GLOBAL].CONFIG.SystemConnectionString).ToString())
    End Sub

    ''' <summary>
    ''' Customer menus whose Handles named other controls: the two Excel imports and the Selnelia
    ''' issued invoices.
    ''' </summary>
    <Fact>
    Public Sub CustomerMenusOpenTheirScreens()
        Click(Of xFEC640011)("ImportArchivoExcelMiveViaBButtonItm")
        Click(Of xFEC650011)("ImportArchivosExcelBellaLiaBButtonItm")
        Click(Of xFEC540110)("FacturasEmitidasSelneliaBButtonItm")
    End Sub

End Class
