' Sets up the purchasing module's data and user interface on top of the shared book framework.
' ExecuteAssemblyBookStructure runs a fixed sequence: it seeds catalog records, helps, import
' settings, views, reports, scripts, subsets and the supplier integrator, then builds the menu
' tree, a date alert and the ribbon. Each later step looks up what an earlier step created by name
' or code. Subsets are found through templates that the views step created, menu options point at
' subset Ids, and ribbon entries are matched to menu options by their text. Most steps check
' whether their target already exists before creating it, so running setup again skips work that
' is already present. GetDefaultBookStruct separately lists the book structures the module
' contributes, each tagged with the module key.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.InventCore.BusinessLayer
Imports System.Reflection.Assembly

Namespace BusinessLayer
    ''' <summary>
    ''' Module setup class. It overrides the base hooks for running setup, describing the module and
    ''' listing its book structures, and keeps the module's name, description and program code in
    ''' constants shared by the menu and ribbon builders.
    ''' </summary>
    Public Class CLS_ChkCompras
        Inherits CLS_AssemblyStructure

#Region "Constants & Variables"
        ''' <summary>
        ''' Module key passed to every GetBookStructure call in GetDefaultBookStruct; nothing else
        ''' in the class reads it.
        ''' </summary>
        Const m_Assembly As String = "COMPRAS"
        ''' <summary>
        ''' Display name used for the root menu item, the ribbon root's description and
        ''' GetAssemblyName. It is also the program code of the supplier catalog menu option, where
        ''' the other options use m_AssemblyCodeComp.
        ''' </summary>
        Const m_AssemblyName As String = "ComprasNet"
        Const m_AssemblyDescription As String = "Módulo Compras."
        Const m_AssemblyCode As String = "ComprasNET"
        ''' <summary>
        ''' Program code stamped on every menu item and option this module creates, and the key
        ''' VerifyCompMenu searches with (ParentId 0) to decide whether the tree exists. If this
        ''' value changes, the next run finds no root under the new code and builds a second full
        ''' tree.
        ''' </summary>
        Const m_AssemblyCodeComp As String = "ComprasNET"

        Const mDefaultExe As String = "Invent.exe"

        Public ApplicationPath As String = ""
        Public Const TemplateVersion As String = "4.0.5.7"
#End Region
        ''' <summary>
        ''' Meotod que ejecuta la estructura del assembly
        ''' </summary>
        Public Overrides Function ExecuteAssemblyBookStructure() As Integer
            ' Never changes from 0, so callers get 0 on success; failures are reported only by the
            ' exception thrown from the Catch block.
            Dim ret As Integer = 0
            Try
                ' The inherited setup runs first, so its work finishes before any of this module's
                ' records, views, subsets or menus are written.
                MyBase.ExecuteAssemblyBookStructure()

                ' Catalog records are seeded before the help, view and subset steps that work with
                ' those same catalogs.
                InsertaRegistrosDefault()
                InsertaAyudaDefault()
                InsertaImportDefault()
                ' Views must come before InsertaSubSetDefault.
                ' GetOrCreateSubsetProduct("ARTICULOS") needs the "ARTICULOS" template that
                ' GetOrCreateVieweProduct saves, and if the template is missing it returns Nothing
                ' without creating the subset.
                InsertaViewDefault()
                ' Basic reports are created here, before VerifyCompMenu looks up report Ids by
                ' name for its "Reportes" options.
                InsertaReportsDefault()
                InsertaReporteEnBook()
                InsertaScriptDefault()
                ' Subsets must exist before VerifyCompMenu, which reads the Id of each subset it
                ' links by code.
                InsertaSubSetDefault()
                ' The integrator is created here; VerifyCompMenu asks for it again and stops with
                ' an exception if it comes back as Nothing.
                InsertaIntegradorDefault()

                ' The menu is built before the ribbon, because VerifyComprasNETRibbon finds its
                ' entries by matching menu option names such as "OC Insumos-Activos".
                VerifyCompMenu()
                CreateAlertas()
                VerifyComprasNETRibbon()
                Return ret
            Catch ex As Exception
                ' Only the message text is carried into the new exception, prefixed with the
                ' method name so the failing stage shows in the console line and in the rethrown
                ' message.
                Dim ErrMsg As String = String.Format("CLS_ChkCompras.ExecuteAssemblyBookStructure: {0}", ex.Message)
                Console.WriteLine(ErrMsg)
                Throw New Exception(ErrMsg)
            End Try
        End Function

        ''' <summary>
        ''' Delegates to the document BAL to insert the script that affects documents; it has no
        ''' handler of its own, so errors reach ExecuteAssemblyBookStructure unwrapped and are
        ''' wrapped there.
        ''' </summary>
        Private Sub InsertaScriptDefault()
            Dim DocumentoGeneralBAL As New CLS_DocumentoGeneralBAL
            DocumentoGeneralBAL.ExecuteScript_AfectaDocumento_INSERT()
        End Sub

        ''' <summary>
        ''' Seeds default rows for each catalog, one BAL at a time. If any catalog throws, the
        ''' catalogs after it are not seeded and the error is rethrown with this method's name as
        ''' prefix.
        ''' </summary>
        Private Sub InsertaRegistrosDefault()
            Try
                'Catalogos
                Dim CLS_DepartamentoBAL As New CLS_DepartamentoBAL
                ' The department catalog comes first; InsertaSubSetDefault, InsertaViewDefault and
                ' VerifyCompMenu later read its rows to build per-department subsets, views and
                ' menu items.
                CLS_DepartamentoBAL.InsertaRegistrosDefault()


                Dim CLS_TipoIVABAL As New CLS_TipoIVABAL
                CLS_TipoIVABAL.InsertaRegistrosDefault()

                'catálogos nuevos
                Dim TipoDocumentoBAL As New CLS_TipoDocumentoBAL
                TipoDocumentoBAL.InsertaRegistrosDefault()

                Dim EstatusBAL As New CLS_EstatusBAL
                EstatusBAL.InsertaRegistrosDefault()
                Dim PrioridadBAL As New CLS_PrioridadBAL
                PrioridadBAL.InsertaRegistrosDefault()

                Dim ConfigGeneralBAL As New CLS_ConfigGeneralBAL
                ' General configuration rows are seeded here; CreateAlertas later reads the row
                ' with num_doc=1, and if it finds none it creates no alert.
                ConfigGeneralBAL.InsertaRegistrosDefault()

                Dim TipoOrdenacionBAL As New CLS_TipoOrdenacionBAL
                TipoOrdenacionBAL.InsertaRegistrosDefault()
                Dim SiNoBAL As New CLS_SiNoBAL
                SiNoBAL.InsertaRegistrosDefault()
                Dim UnidadEmpaqueBAL As New CLS_UnidadEmpaqueBAL
                UnidadEmpaqueBAL.InsertaRegistrosDefault()
                Dim TipoDescuentoBAL As New CLS_TipoDescuentoBAL
                TipoDescuentoBAL.InsertaRegistrosDefault()

                Dim DiasCreditoBAL As New CLS_DiasCreditoBAL
                DiasCreditoBAL.InsertaRegistrosDefault()



            Catch ex As Exception
                Dim ErrMsg As String = String.Format("CLS_ChkCompras.InsertaRegistrosDefault: {0}", ex.Message)
                Console.WriteLine(ErrMsg)
                Throw New Exception(ErrMsg)
            End Try
        End Sub

        ''' <summary>
        ''' Metodo que inserta ayuda default
        ''' </summary>
        Private Sub InsertaAyudaDefault()
            ' Registers the lookup helps for configuration, suppliers, catalogs, price lists and
            ' documents. There is no Try block, so any failure goes straight to
            ' ExecuteAssemblyBookStructure, which wraps it.
            Dim ConfigGeneralBAL As New CLS_ConfigGeneralBAL
            'config general
            ConfigGeneralBAL.AyudaConfigGeneral()

            '***********PROVEEDORES
            Dim Suppplier As New LORVAVEX.MINETRA.Satelites.InventCore.BusinessLayer.CLS_SupplierBAL
            ' This supplier BAL comes from the inventory core namespace, a different class from
            ' the DefaultBooks CLS_SupplierBAL used for the integrator.
            Suppplier.AyudaSupplier()
            '********FIN PROVEEDORES

            Dim CLS_TipoOrdenacionBAL As New CLS_TipoOrdenacionBAL
            CLS_TipoOrdenacionBAL.GetHelp_TipoOrdenacion()
            Dim CLS_TipoIVABAL As New CLS_TipoIVABAL
            CLS_TipoIVABAL.GetHelp_TipoIVA()
            Dim TipoDocumenBAL As New CLS_TipoDocumentoBAL
            TipoDocumenBAL.AyudaTipoDocumento()
            Dim EstatusBAL As New CLS_EstatusBAL
            EstatusBAL.GetHelp_Estatus()

            Dim PrioridadBAL As New CLS_PrioridadBAL
            PrioridadBAL.GetHelp_Prioridad()
            Dim SiNoBAL As New CLS_SiNoBAL
            SiNoBAL.GetHelp_SiNo()

            Dim GrupoArticuloBAL As New CLS_GrupoArticuloBAL
            GrupoArticuloBAL.AyudaGrupoArticulo()

            Dim ListaPreciosBAL As New CLS_ListaPreciosBAL
            ListaPreciosBAL.GetHelp_ListaPrecios()

            Dim DocumentoGeneralBAL As New CLS_DocumentoGeneralBAL
            DocumentoGeneralBAL.GetHelp_DocumentoGeneral("2")
            ' Three help registrations on the same document BAL instance, each made as its own
            ' call.
            DocumentoGeneralBAL.AyudaDocumentoGeneral()
            DocumentoGeneralBAL.GetHelp_Articulo()

            Dim DiasCreditoBAL As New CLS_DiasCreditoBAL
            ' InsertaSubSetDefault makes no call for this catalog, so this is the class's only
            ' subset call for it, even though it sits among the help registrations.
            DiasCreditoBAL.GetOrCreateDefaultSubset()

        End Sub

        ''' <summary>
        ''' metodo que genera los parametros de importacion
        ''' </summary>
        Private Sub InsertaImportDefault()
            ' Sets up import parameters for general configuration, article groups and general
            ' documents, each through its own BAL.
            Dim OGConfigGeneralBAL As New CLS_ConfigGeneralBAL
            OGConfigGeneralBAL.ImportConfigGeneral()

            Dim ctlGrupoArtBAL As New CLS_GrupoArticuloBAL
            ctlGrupoArtBAL.ImportGrupoArticulo()


            Dim entDocumentoGeneralBAl As New CLS_DocumentoGeneralBAL
            entDocumentoGeneralBAl.ImportDocumentoGeneral()

        End Sub

        ''' <summary>
        ''' Metodo que incerta valores por default en el subset
        ''' </summary>
        Private Sub InsertaSubSetDefault()
            'Suset CONFIG-Generales
            Dim OGConfigGeneralBAL As CLS_ConfigGeneralBAL

            ' The department BAL is kept in a variable because the end of this method reuses it to
            ' list the departments that get their own requisition subsets.
            Dim OGDepartamentosBAL As New CLS_DepartamentoBAL
            OGDepartamentosBAL.GetOrCreateDefaultSubset()


            Dim entDepartamentoSummary As List(Of InventCore.EntityObjects.CLS_DepartamentoInfo)

            Dim TipoDocumentoBAL As New CLS_TipoDocumentoBAL
            TipoDocumentoBAL.GetOrCreateDefaultSubset()
            Dim OGTipoIVABAL As New CLS_TipoIVABAL
            OGTipoIVABAL.GetOrCreateDefaultSubset()
            Dim OGEstatusBAL As New CLS_EstatusBAL
            OGEstatusBAL.GetOrCreateDefaultSubset()
            Dim PrioridadBAL As New CLS_PrioridadBAL
            PrioridadBAL.GetOrCreateDefaultSubset()
            OGConfigGeneralBAL = New CLS_ConfigGeneralBAL
            OGConfigGeneralBAL.GetOrCreateDefaultSubset()
            Dim SiNoBAL As New CLS_SiNoBAL
            SiNoBAL.GetOrCreateDefaultSubset()
            Dim TipoOrdenacion As New CLS_TipoOrdenacionBAL
            TipoOrdenacion.GetOrCreateDefaultSubset()
            Dim GrupoArticulo As New CLS_GrupoArticuloBAL
            GrupoArticulo.GetOrCreateDefaultSubset()
            Dim UnidadEmpaqueBAL As New CLS_UnidadEmpaqueBAL
            UnidadEmpaqueBAL.GetOrCreateDefaultSubset()
            Dim TipoDescuentoBal As New CLS_TipoDescuentoBAL
            TipoDescuentoBal.GetOrCreateDefaultSubset()
            ' The product subset is built by the local helper rather than a BAL. It finds the
            ' template by the name "ARTICULOS", so it depends on InsertaViewDefault having run
            ' first.
            GetOrCreateSubsetProduct("ARTICULOS")

            Dim ListaPreciosBAL As New CLS_ListaPreciosBAL
            ListaPreciosBAL.GetOrCreateDefaultSubset()

            Dim ControlDocumentosBAL As New CLS_DocumentoGeneralBAL
            ' The document BAL creates its default subset first, then one active subset (flag
            ' True) and one historic subset (flag False) for each document type below.
            ControlDocumentosBAL.GetOrCreateDefaultSubset()
            ' VerifyCompMenu later reads these subsets by codes ending in "-ACTIVOS" and
            ' "-HISTORICOS", such as "SubSet-ORDEN DE COMPRA-ACTIVOS", so each name here has to
            ' match the one used in the menu code.
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA", True)
            ControlDocumentosBAL.GetOrCreateSubset("REQUISICION", True)
            ControlDocumentosBAL.GetOrCreateSubset("REQUISICION A ALMACEN", True)
            ControlDocumentosBAL.GetOrCreateSubset("REQUISICION DE COMPRA", True)
            'Servicios
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA SERVICIOS", True)

            'Activos
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA ACTIVO FIJO", True)
            'Activos diferidos
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA ACTIVO DIFERIDO", True)

            'Historicos
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA", False)
            ' Historic counterparts of the active subsets above; the False flag picks the historic
            ' variant that the menu's "Históricos" options open.
            ControlDocumentosBAL.GetOrCreateSubset("REQUISICION", False)
            ControlDocumentosBAL.GetOrCreateSubset("REQUISICION A ALMACEN", False)
            ControlDocumentosBAL.GetOrCreateSubset("REQUISICION DE COMPRA", False)

            'Servicios
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA SERVICIOS", False)

            'Activos
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA ACTIVO FIJO", False)
            'Activos diferidos
            ControlDocumentosBAL.GetOrCreateSubset("ORDEN DE COMPRA ACTIVO DIFERIDO", False)

            'Vistas y Subsets REQUISICION y OC POR DPTO
            entDepartamentoSummary = New List(Of InventCore.EntityObjects.CLS_DepartamentoInfo)
            ' If the department list is Nothing or empty, the per-department loop is skipped and
            ' only the general requisition subsets exist.
            entDepartamentoSummary = OGDepartamentosBAL.GetEntityObjects()
            If entDepartamentoSummary IsNot Nothing AndAlso entDepartamentoSummary.Count > 0 Then
                For UnDepartamento As Integer = 0 To entDepartamentoSummary.Count - 1
                    ' Each department gets an active and a historic requisition subset keyed by
                    ' its Clave. For a department whose Clave is 7, the menu later looks up
                    ' "SubSet-REQUISICION7-ACTIVOS" and "SubSet-REQUISICION7-HISTORICOS".
                    ControlDocumentosBAL.GetOrCreateSubset("REQUISICION", entDepartamentoSummary.Item(UnDepartamento).Clave.ToString, True)
                    ControlDocumentosBAL.GetOrCreateSubset("REQUISICION", entDepartamentoSummary.Item(UnDepartamento).Clave.ToString, False)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Metodo que inserta vistas por default.
        ''' </summary>
        Private Sub InsertaViewDefault()
            ' Creates the templates (views) that subsets are later built from: the product view,
            ' one view per document type, and one requisition view per department.
            Dim DepartamentosBAL As CLS_DepartamentoBAL
            Dim depDepartamentoSummary As List(Of InventCore.EntityObjects.CLS_DepartamentoInfo)
            ' Builds or reuses the "ARTICULOS" product view; GetOrCreateSubsetProduct later finds
            ' this template by the same name.
            GetOrCreateVieweProduct("ARTICULOS")

            Dim DocumentoGeneralBAL As New CLS_DocumentoGeneralBAL
            ' An empty second argument means no department qualifier, giving the general view for
            ' the document type.
            DocumentoGeneralBAL.GetOrCreateView("ORDEN DE COMPRA", "")
            DocumentoGeneralBAL.GetOrCreateView("REQUISICION", "")
            DocumentoGeneralBAL.GetOrCreateView("REQUISICION A ALMACEN", "")
            DocumentoGeneralBAL.GetOrCreateView("ORDEN DE COMPRA SERVICIOS", "")
            DocumentoGeneralBAL.GetOrCreateView("ORDEN DE COMPRA ACTIVO FIJO", "")
            DocumentoGeneralBAL.GetOrCreateView("ORDEN DE COMPRA ACTIVO DIFERIDO", "")
            depDepartamentoSummary = New List(Of InventCore.EntityObjects.CLS_DepartamentoInfo)
            DepartamentosBAL = New CLS_DepartamentoBAL
            depDepartamentoSummary = DepartamentosBAL.GetEntityObjects

            If depDepartamentoSummary IsNot Nothing AndAlso depDepartamentoSummary.Count > 0 Then
                For UnDepartamento As Integer = 0 To depDepartamentoSummary.Count - 1
                    ' Per-department requisition views use each department's Clave as the
                    ' qualifier, the same key InsertaSubSetDefault passes for the per-department
                    ' subsets.
                    DocumentoGeneralBAL.GetOrCreateView("REQUISICION", depDepartamentoSummary.Item(UnDepartamento).Clave.ToString)
                Next
            End If
            ' Created after the department loop, so it still runs when the department list is
            ' Nothing or empty.
            DocumentoGeneralBAL.GetOrCreateView("REQUISICION DE COMPRA", "")

        End Sub

        ''' <summary>
        ''' Creates or fetches the default supplier integrator through the DefaultBooks supplier
        ''' BAL; the returned configuration is not used here, but VerifyCompMenu needs it for the
        ''' "Catálogo de Proveedores" option.
        ''' </summary>
        Private Sub InsertaIntegradorDefault()
            Dim ProviderBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL

            ProviderBAL.GetOrCreateDefaultIntegrador()
        End Sub

        ''' <summary>
        ''' Metodo que genera las alertas de compras
        ''' </summary>
        Private Sub CreateAlertas()
            Try
                ' Creates the "FECHA DE COMPRAS" alert once, holding the system date from the
                ' general configuration row.
                Dim OGAlertasConfigBAL As New CLS_AlertasConfigBAL
                Dim entAlertaConfig As New CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_AlertasConfigInfo
                Dim CLS_ConfigGeneralBAL As New CLS_ConfigGeneralBAL
                Dim entConfigGeneral As New LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects.CLS_ConfigGeneralInfo

                ' The row is selected with the filter "num_doc=1"; if none is found, the method
                ' ends without creating an alert and without an error.
                entConfigGeneral = CLS_ConfigGeneralBAL.GetEntityObject("num_doc=1")
                If entConfigGeneral IsNot Nothing Then
                    entAlertaConfig.Titulo = "FECHA DE COMPRAS"
                    ' GetId below 1 means no alert with this title exists; an existing alert is
                    ' left as it is, so its value is not refreshed on later runs.
                    If OGAlertasConfigBAL.GetId(entAlertaConfig.Titulo) < 1 Then
                        entAlertaConfig.Activo = True
                        ' Day, month and year are joined with slashes without zero padding, so day
                        ' 5 of month 3 becomes "5/3/" followed by the year.
                        entAlertaConfig.Valor = String.Format("{0}/{1}/{2}", entConfigGeneral.fhaSistema.Day.ToString, entConfigGeneral.fhaSistema.Month.ToString, entConfigGeneral.fhaSistema.Year.ToString)
                        entAlertaConfig.IdProceso = 0
                        OGAlertasConfigBAL.Save(entAlertaConfig)
                    End If
                End If

            Catch ex As Exception
                Dim ErrMsg As String = String.Format("CLS_ChkCompras.CreateAlertas: {0}", ex.Message)
                Console.WriteLine(ErrMsg)
                Throw New Exception(ErrMsg)
            End Try
        End Sub

        ''' <summary>
        ''' Metodo que crea las  opciones de menú para Compras y Bancos NET
        ''' </summary>
        Private Sub VerifyCompMenu()
            ' Builds the module's menu tree under a root item, then makes sure the inventory
            ' menu's "Salidas" entry has a warehouse requisition submenu. Each CreateMenuItem
            ' returns the new item's Id, which becomes the parent for the next level; options link
            ' to subsets, reports, the integrator or an executable.
            Try
                'declaraciones
                Dim EntMenu As CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo
                Dim entConfigInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_IntegradorConfigInfo
                Dim menuBAL As LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_MENU
                Dim ParentAccounts As List(Of LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo)

                Dim ParentAccountsCOM As List(Of LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo)

                Dim OpcComprasId As Integer
                Dim SubMnuOpcionId As Integer
                Dim OpcId As Integer


                Dim OperacionMenuId As Integer
                Dim DiariaMenuId As Integer
                Dim ReqDeptosMenuId As Integer
                Dim ReqDeptosOptId As Integer
                Dim ReqDeptosHisOptId As Integer
                'subitems para cada departamento del catalogo
                Dim DpDeptosId As Integer
                Dim BaseDpDId As Integer
                Dim DeptoHisOptId As Integer
                Dim RCompraMenuId As Integer

                Dim ReqAlmacenMenuId As Integer
                Dim ReqAlmacenOptId As Integer
                Dim ReqAlmacenHisOptId As Integer

                Dim ReqCompraMenuId As Integer
                Dim ReqCompraOptId As Integer
                Dim ReqCompraHisOptId As Integer


                Dim OCMenuId As Integer
                Dim OCInsumosMenuId As Integer
                Dim OCInsumosOptId As Integer
                Dim OCInsumosHisOptId As Integer

                Dim OCServMenuId As Integer
                Dim OCServOptId As Integer
                Dim OCServHisOptId As Integer

                Dim OCFijosMenuId As Integer
                Dim OCFijosOptid As Integer
                Dim OCFijosHisOptid As Integer

                Dim OCDiferidosMenuId As Integer
                Dim OCDiferidosOptId As Integer
                Dim OCDiferidosHisOptId As Integer

                Dim MensualMenuId As Integer
                'Reportes de los modulos
                Dim ReporteMenuId As Integer
                Dim ReportesBasicosMenuId As Integer
                Dim ReqPrioridadOptId As Integer
                Dim FormatoRCOptId As Integer
                Dim FormatoOCOptId As Integer
                Dim OCXFechaOptId As Integer


                'Procesos del modulo
                Dim ProcesosMenuId As Integer
                Dim ProcCierreDiaOptId As Integer
                Dim ProcAperturaDiaOptId As Integer
                Dim ProcVerificaTablasOptId As Integer


                'ayudas
                Dim AyudasMenuId As Integer


                Dim bDatosModificados As Boolean

                Dim OptId As Integer

                Dim BookBAL As CoreFoundation.eBook.BusinessLayer.CLS_Book
                Dim SubSetBAL As CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
                Dim ProveedoresBAL As CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL
                Dim ReporteBAL As CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim OGIntegradorConfigBAL As CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_IntegradorConfigBAL

                'Seguimiento del menu ComprasNET

                'departamentos
                Dim entDepartamentosInfo As List(Of LORVAVEX.MINETRA.Satelites.InventCore.EntityObjects.CLS_DepartamentoInfo)
                Dim ctlDepartamentosBAL As LORVAVEX.MINETRA.Satelites.InventCore.BusinessLayer.CLS_DepartamentoBAL

                EntMenu = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo
                BookBAL = New CoreFoundation.eBook.BusinessLayer.CLS_Book
                SubSetBAL = New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
                ReporteBAL = New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL

                OGIntegradorConfigBAL = New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_IntegradorConfigBAL
                ProveedoresBAL = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL
                ' The integrator is fetched before any menu item is written, so a missing
                ' configuration stops the method with a clear message instead of leaving a
                ' half-built tree.
                entConfigInfo = ProveedoresBAL.GetOrCreateDefaultIntegrador()
                If entConfigInfo Is Nothing Then Throw New Exception("No fue posible encontrar la configuración del Integrador para book de eSupplier")

                menuBAL = New CoreFoundation.Estuder.BusinessLayer.CLS_MENU
                EntMenu.ProgramCode = m_AssemblyCodeComp
                EntMenu.ParentId = 0
                ' The tree counts as present when any top-level item (ParentId 0) carries this
                ' program code. If one exists, nothing inside the If is recreated, so departments
                ' added later do not get requisition items on later runs.
                ParentAccountsCOM = menuBAL.FindBy(EntMenu)

                If ParentAccountsCOM Is Nothing OrElse ParentAccountsCOM.Count = 0 Then
                    ' Root item labelled with the assembly name and description; its Id is the
                    ' parent of Configuración, Operación, Reportes, Procesos and Manuales.
                    OpcComprasId = menuBAL.CreateMenuItem(0, m_AssemblyName, m_AssemblyDescription, m_AssemblyCodeComp)
                    '********Configuración******************************************************************************************
                    '______________________NIVEL 1______________________________________________________________________________________
                    OpcId = menuBAL.CreateMenuItem(OpcComprasId, "Configuración", "", m_AssemblyCodeComp)
                    '_____________________NIVEL 2______________________________________________________________________________________
                    'catalogos
                    SubMnuOpcionId = menuBAL.CreateMenuItem(OpcId, "Configuración Básica", "", m_AssemblyCodeComp)
                    '**************************NIVEL 3*********************************************************************************
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Datos generales", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-COM_Config_General").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Departamentos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_Departamentos").Id, Nothing, "", m_AssemblyCodeComp)
                    'Directorio empieza aqui
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Catálogo de Proveedores", "", "INTEGRADOR", entConfigInfo.Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Group, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyName)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Grupo de artículos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_Grupos").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Unidad y empaque", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_UnidadEmpaque").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Catálogo de artículos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ARTICULOS").Id, Nothing, "", m_AssemblyCodeComp)
                    ''''configuración avanzada
                    SubMnuOpcionId = menuBAL.CreateMenuItem(OpcId, "Configuración Avanzada", "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Si o No", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_SiNo").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Tipo de IVA", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_TipoIVA").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Tipo de Documento", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-COM_TipoDocumento").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Estatus Documento", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-COM_Estatus").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Tipo de Ordenación", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_TipoOrdenacion").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Tipo de Descuento", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_TipoDescuento").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Lista de Precios Compra", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-COM_ListaPrecios").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Días de Crédito", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-INV_DiasCredito").Id, Nothing, "", m_AssemblyCodeComp)
                    OptId = menuBAL.CreateMenuOption(SubMnuOpcionId, "Prioridades de Documento", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-COM_Prioridad").Id, Nothing, "", m_AssemblyCodeComp)
                    '********Operacion******************************************************************************************
                    OperacionMenuId = menuBAL.CreateMenuItem(OpcComprasId, "Operación", "", m_AssemblyCodeComp)
                    '_____________________NIVEL 2______________________________________________________________________________________
                    'Rutas de visualizacion
                    DiariaMenuId = menuBAL.CreateMenuItem(OperacionMenuId, "Diaria", "", m_AssemblyCodeComp)
                    '**************************NIVEL 3*********************************************************************************
                    ReqDeptosMenuId = menuBAL.CreateMenuItem(DiariaMenuId, "Requisiciones", "", m_AssemblyCodeComp)
                    RCompraMenuId = menuBAL.CreateMenuItem(ReqDeptosMenuId, "Todos Deptos", "", m_AssemblyCodeComp)
                    ReqDeptosOptId = menuBAL.CreateMenuOption(RCompraMenuId, "Todos Deptos-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Req_Deptos, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                    ReqDeptosHisOptId = menuBAL.CreateMenuOption(RCompraMenuId, "Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION-HISTORICOS").Id, Nothing, "", m_AssemblyCodeComp)

                    '**************************REQUISICIONES POR DEPARTAMENTO*********************************************************
                    ctlDepartamentosBAL = New CLS_DepartamentoBAL
                    entDepartamentosInfo = New List(Of InventCore.EntityObjects.CLS_DepartamentoInfo)
                    entDepartamentosInfo = ctlDepartamentosBAL.GetEntityObjects()
                    If entDepartamentosInfo IsNot Nothing AndAlso entDepartamentosInfo.Count > 0 Then
                        For UnDepartamento As Integer = 0 To entDepartamentosInfo.Count - 1
                            ' Each department gets a submenu named by its Descripcion, holding an
                            ' active option and a "Históricos" option.
                            BaseDpDId = menuBAL.CreateMenuItem(ReqDeptosMenuId, entDepartamentosInfo(UnDepartamento).Descripcion.ToString, "", m_AssemblyCodeComp)
                            ' The subset code joins "SubSet-REQUISICION" directly to the Clave
                            ' with no separator, then adds "-ACTIVOS". This must match the code
                            ' produced by the department form of GetOrCreateSubset in
                            ' InsertaSubSetDefault.
                            DpDeptosId = menuBAL.CreateMenuOption(BaseDpDId, entDepartamentosInfo(UnDepartamento).Descripcion & "-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION" & entDepartamentosInfo(UnDepartamento).Clave.ToString & "-ACTIVOS").Id, Nothing, "", m_AssemblyCodeComp)
                            DeptoHisOptId = menuBAL.CreateMenuOption(BaseDpDId, "Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION" & entDepartamentosInfo(UnDepartamento).Clave.ToString & "-HISTORICOS").Id, Nothing, "", m_AssemblyCodeComp)
                        Next
                    End If


                    '**************************NIVEL 2*********************************************************************************
                    '**************************NIVEL 3*********************************************************************************
                    ReqAlmacenMenuId = menuBAL.CreateMenuItem(DiariaMenuId, "Req. De Almacen", "", m_AssemblyCodeComp)
                    ' The same subset is linked again later under the inventory "Salidas" menu,
                    ' where the option keeps the text "Req. De Almacen-Activos".
                    ReqAlmacenOptId = menuBAL.CreateMenuOption(ReqAlmacenMenuId, "Req. De Almacen-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION A ALMACEN-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Req_Almacen, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                    ReqAlmacenHisOptId = menuBAL.CreateMenuOption(ReqAlmacenMenuId, "Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION A ALMACEN-HISTORICOS").Id, Nothing, "", m_AssemblyCodeComp)

                    ReqCompraMenuId = menuBAL.CreateMenuItem(DiariaMenuId, "Req. De Compra", "", m_AssemblyCodeComp)
                    ReqCompraOptId = menuBAL.CreateMenuOption(ReqCompraMenuId, "Req. De Compra-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION DE COMPRA-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Req_Compras, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                    ReqCompraHisOptId = menuBAL.CreateMenuOption(ReqCompraMenuId, "Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION DE COMPRA-HISTORICOS").Id, Nothing, "", m_AssemblyCodeComp)

                    OCMenuId = menuBAL.CreateMenuItem(DiariaMenuId, "Orden de Compra", "", m_AssemblyCodeComp)
                    OCInsumosMenuId = menuBAL.CreateMenuItem(OCMenuId, "Insumos", "", m_AssemblyCodeComp)
                    ' The active and historic options of each purchase order kind share the same
                    ' icon resource.
                    OCInsumosOptId = menuBAL.CreateMenuOption(OCInsumosMenuId, "OC Insumos-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Insumos, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                    OCInsumosHisOptId = menuBAL.CreateMenuOption(OCInsumosMenuId, "OC Insumos-Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA-HISTORICOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Insumos, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)

                    OCServMenuId = menuBAL.CreateMenuItem(OCMenuId, "Servicios", "", m_AssemblyCodeComp)
                    OCServOptId = menuBAL.CreateMenuOption(OCServMenuId, "OC Servicios-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA SERVICIOS-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Servicios, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                    OCServHisOptId = menuBAL.CreateMenuOption(OCServMenuId, "OC Servicios-Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA SERVICIOS-HISTORICOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Servicios, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)

                    OCFijosMenuId = menuBAL.CreateMenuItem(OCMenuId, "Activos Fijos", "", m_AssemblyCodeComp)

                    OCFijosOptid = menuBAL.CreateMenuOption(OCFijosMenuId, "OC Fijos-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA ACTIVO FIJO-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Activos_Fijos, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                    OCFijosHisOptid = menuBAL.CreateMenuOption(OCFijosMenuId, "OC Fijos-Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA ACTIVO FIJO-HISTORICOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Activos_Fijos, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)

                    OCDiferidosMenuId = menuBAL.CreateMenuItem(OCMenuId, "Activos Diferidos", "", m_AssemblyCodeComp)

                    OCDiferidosOptId = menuBAL.CreateMenuOption(OCDiferidosMenuId, "OC Diferidos-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA ACTIVO DIFERIDO-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Difridos, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                    OCDiferidosHisOptId = menuBAL.CreateMenuOption(OCDiferidosMenuId, "OC Diferidos-Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-ORDEN DE COMPRA ACTIVO DIFERIDO-HISTORICOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.OC_Difridos, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)

                    '************************************NIVEL 1**********************************************************************
                    '****************MENSUAL ES UN SUBMENU**********************************
                    MensualMenuId = menuBAL.CreateMenuItem(OperacionMenuId, "Mensual", "", m_AssemblyCodeComp)

                    '********************************************************************************************************************
                    '****************REPORTES******************************************************************************************
                    ReporteMenuId = menuBAL.CreateMenuItem(OpcComprasId, "Reportes", "", m_AssemblyCodeComp)
                    ReportesBasicosMenuId = menuBAL.CreateMenuItem(ReporteMenuId, "Básicos", "", m_AssemblyCodeComp)
                    ' Report options store the Id returned for the report's name; the reports step
                    ' in ExecuteAssemblyBookStructure runs before this method.
                    ReqPrioridadOptId = menuBAL.CreateMenuOption(ReportesBasicosMenuId, "Req. X Prioridad", "", "REPORTE", ReporteBAL.GetId("COM_ReqEspeciales"), Nothing, "", m_AssemblyCodeComp)
                    FormatoRCOptId = menuBAL.CreateMenuOption(ReportesBasicosMenuId, "Formato de Req. Compra", "", "REPORTE", ReporteBAL.GetId("COM_FormatoRC"), Nothing, "", m_AssemblyCodeComp)
                    FormatoOCOptId = menuBAL.CreateMenuOption(ReportesBasicosMenuId, "Formato de Orden de Compra", "", "REPORTE", ReporteBAL.GetId("COM_FormatoOC"), Nothing, "", m_AssemblyCodeComp)
                    OCXFechaOptId = menuBAL.CreateMenuOption(ReportesBasicosMenuId, "Ordenes de Compra X Fechas", "", "REPORTE", ReporteBAL.GetId("COM_OCXFECHA"), Nothing, "", m_AssemblyCodeComp)

                    '******************procesos****************************
                    ProcesosMenuId = menuBAL.CreateMenuItem(OpcComprasId, "Procesos", "", m_AssemblyCodeComp)
                    ' Options of type "EXE" name the executable and an argument string. The three
                    ' process options differ only in the final keyword after the "&USR &PASS"
                    ' tokens.
                    ProcCierreDiaOptId = menuBAL.CreateMenuOption(ProcesosMenuId, "Cierre de Día", "", "EXE", "INVENT.EXE", "&USR &PASS CIERRECOM", Nothing, "", m_AssemblyCodeComp)
                    ProcAperturaDiaOptId = menuBAL.CreateMenuOption(ProcesosMenuId, "Apertura de Día", "", "EXE", "INVENT.EXE", "&USR &PASS ABRECOM", Nothing, "", m_AssemblyCodeComp)
                    ProcVerificaTablasOptId = menuBAL.CreateMenuOption(ProcesosMenuId, "Verificar tablas", "", "EXE", "INVENT.EXE", "&USR &PASS CHKCOM", Nothing, "", m_AssemblyCodeComp)

                    '*********************************************************************************************************************
                    '****************AYUDAS************************************************************************************************

                    'Manuales
                    AyudasMenuId = menuBAL.CreateMenuItem(OpcComprasId, "Manuales y Videos", "", m_AssemblyCodeComp)

                End If

                'Menu de inventarios
                EntMenu = New CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo
                ' The inventory module's top-level items are searched by program code "INVENT" to
                ' find its "Salidas" entry.
                EntMenu.ProgramCode = "INVENT"
                EntMenu.ParentId = 0
                ParentAccounts = menuBAL.FindBy(EntMenu)
                ' Set to True when "Salidas" already has a child with this module's program code
                ' named "Req. De Almacen"; that result skips the insertion below.
                bDatosModificados = False
                If ParentAccounts IsNot Nothing Then
                    For Each UnaSalida As LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo In ParentAccounts
                        If UnaSalida.OptionName = "Salidas" Then
                            EntMenu = New CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo
                            EntMenu.ProgramCode = m_AssemblyCodeComp
                            EntMenu.ParentId = UnaSalida.Id
                            ParentAccountsCOM = menuBAL.FindBy(EntMenu)
                            If ParentAccountsCOM IsNot Nothing Then
                                For Each UnHijo As LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo In ParentAccountsCOM
                                    If UnHijo.OptionName = "Req. De Almacen" Then bDatosModificados = True
                                Next
                            End If
                            ' Only the first item named "Salidas" is examined.
                            Exit For
                        End If
                    Next
                End If

                ' This check runs whether or not the purchasing tree was just created. If the
                ' inventory menu has no "Salidas" item, nothing is added and no error is raised.
                If ParentAccounts IsNot Nothing AndAlso ParentAccounts.Count > 0 Then
                    If Not bDatosModificados Then ''''si los datos ya fcueron modificados ya no hay necesidad de corrección
                        For Each UnaOpcion As LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo In ParentAccounts

                            If UnaOpcion.OptionName = "Salidas" Then
                                ' The submenu is added under the first "Salidas" item, with the
                                ' same two subset options as the purchasing menu's "Req. De
                                ' Almacen" group.
                                ReqAlmacenMenuId = menuBAL.CreateMenuItem(UnaOpcion.Id, "Req. De Almacen", "", m_AssemblyCodeComp)
                                ReqAlmacenOptId = menuBAL.CreateMenuOption(ReqAlmacenMenuId, "Req. De Almacen-Activos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION A ALMACEN-ACTIVOS").Id, LORVAVEX.PROCNASA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Req_Almacen, System.Drawing.Imaging.ImageFormat.Png), "", m_AssemblyCodeComp)
                                ReqAlmacenHisOptId = menuBAL.CreateMenuOption(ReqAlmacenMenuId, "Históricos", "", "SUBSET", SubSetBAL.GetSubSetConfiguration("SubSet-REQUISICION A ALMACEN-HISTORICOS").Id, Nothing, "", m_AssemblyCodeComp)
                                Exit For
                            End If
                        Next
                    End If
                End If

            Catch ex As Exception
                Dim ErrMsg As String = String.Format("CLS_ChkCompras.VerifyCompMenu: {0}", ex.Message)
                Console.WriteLine(ErrMsg)
                Throw New Exception(ErrMsg)
            End Try
        End Sub

        ''' <summary>
        ''' Adds the ribbon: a root for the module, two groups (Requisiciones and Ordenes de
        ''' Compras), and leaves that point at menu options by Id. ItemType is 0 for the root, 1 for
        ''' groups and 2 for leaves.
        ''' </summary>
        Private Sub VerifyComprasNETRibbon()
            Dim RibbonBAL As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_RibbonConfiguration
            ' This table read is outside the Try block, so an error here propagates without the
            ' rethrow below.
            Dim dtOpcionesMenu As DataTable = RibbonBAL.GetSimpleTable()
            Dim ComprasNETMenuId As Integer = 0
            Try
                ' The ribbon counts as present when any row has description 'ComprasNET' or this
                ' resource's program code; the whole ribbon is built only when no row matches.
                Dim arrItems() = dtOpcionesMenu.Select(String.Format("Description = 'ComprasNET' or ProgramCode = '{0}'", My.Resources.ProgramCode))
                If arrItems.Length <= 0 Then
                    Dim FamiliaMenuId As Integer
                    Dim RequisicionesMenuId As Integer
                    Dim OrdenesCompraMenuId As Integer

                    Dim entMenu As New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With entMenu
                        .Descripcion = m_AssemblyName
                        .ParentId = 0
                        .Order = 0
                        .ItemType = 0
                        .ProgramCode = My.Resources.ProgramCode
                    End With
                    ' InsertParent returns the new root's Id, which becomes the ParentId of both
                    ' groups.
                    FamiliaMenuId = RibbonBAL.InsertParent(entMenu)
                    ComprasNETMenuId = FamiliaMenuId

                    entMenu = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With entMenu
                        .Descripcion = "Requisiciones"
                        .ParentId = ComprasNETMenuId
                        .Order = 0
                        .ItemType = 1
                        .ProgramCode = My.Resources.ProgramCode
                    End With
                    RequisicionesMenuId = RibbonBAL.InsertParent(entMenu)

                    entMenu = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With entMenu
                        .Descripcion = "Ordenes de Compras"
                        .ParentId = ComprasNETMenuId
                        .Order = 0
                        .ItemType = 1
                        .ProgramCode = My.Resources.ProgramCode
                    End With
                    OrdenesCompraMenuId = RibbonBAL.InsertParent(entMenu)

                    ' These names must equal option texts created in VerifyCompMenu; the lookup
                    ' below finds the menu option by that exact text.
                    Dim OptionsReq As New List(Of String)
                    OptionsReq.Add("Todos Deptos-Activos")
                    OptionsReq.Add("Req. De Almacen-Activos")
                    OptionsReq.Add("Req. De Compra-Activos")

                    ' One table of menu options serves both loops; column 0 is read as the option
                    ' Id and column 1 as its description.
                    Dim dtOptions As DataTable = RibbonBAL.GetOptionMenu()
                    For Each Opcion As String In OptionsReq
                        entMenu = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                        ' Select returns the matching rows and GetValue(0) takes the first. If no
                        ' row matches, GetValue(0) throws, and the parents inserted above stay in
                        ' place when the method ends with that exception.
                        Dim drItem As DataRow = CType(dtOptions.Select(String.Format("Opcion = '{0}'", Opcion)).GetValue(0), DataRow)

                        ' The first column is converted to Integer implicitly and becomes
                        ' MenuOptionId, linking the ribbon leaf to the menu option.
                        Dim Clave As Integer = drItem.Item(0)
                        Dim Descripcion As String = drItem.Item(1)

                        With entMenu
                            .Descripcion = Descripcion
                            .ItemType = 2
                            .MenuOptionId = Clave
                            .Order = 0
                            .ParentId = RequisicionesMenuId
                            .ProgramCode = My.Resources.ProgramCode
                        End With
                        RibbonBAL.InsertChild(entMenu)
                    Next

                    ' Purchase order leaves go under the second group. Their names match the
                    ' active option texts of the four order kinds in VerifyCompMenu.
                    Dim OptionsOC As New List(Of String)
                    OptionsOC.Add("OC Insumos-Activos")
                    OptionsOC.Add("OC Servicios-Activos")
                    OptionsOC.Add("OC Fijos-Activos")
                    OptionsOC.Add("OC Diferidos-Activos")

                    For Each Opcion As String In OptionsOC
                        entMenu = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                        Dim drItem As DataRow = CType(dtOptions.Select(String.Format("Opcion = '{0}'", Opcion)).GetValue(0), DataRow)

                        Dim Clave As Integer = drItem.Item(0)
                        Dim Descripcion As String = drItem.Item(1)

                        With entMenu
                            .Descripcion = Descripcion
                            .ItemType = 2
                            .MenuOptionId = Clave
                            .Order = 0
                            .ParentId = OrdenesCompraMenuId
                            .ProgramCode = My.Resources.ProgramCode
                        End With
                        RibbonBAL.InsertChild(entMenu)
                    Next

                    FamiliaMenuId = ComprasNETMenuId
                End If
            Catch ex As Exception

                ' Only the message is rethrown, and unlike the other handlers nothing is written
                ' to the console first.
                Throw New Exception(ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Metodo que regresa la descripcion del assembly
        ''' </summary>
        Public Overrides Function GetAssemblyDescription() As String
            Return m_AssemblyDescription
        End Function

        ''' <summary>
        ''' metodo que regresa el icono de la aplicacion
        ''' </summary>
        Public Overrides Function GetAssemblyIcon() As Drawing.Image
            Return My.Resources.inventarionet_02
        End Function

        ''' <summary>
        ''' metodo que regresa el nombre del asembly
        ''' </summary>
        Public Overrides Function GetAssemblyName() As String
            Return m_AssemblyName
        End Function

        ''' <summary>
        ''' metodo que regresa la url del assembly con más información
        ''' </summary>
        Public Overrides Function GetAssemblyUrl() As String
            Return "http://www.compras.example/Compras/"
        End Function

        ''' <summary>
        ''' metodo que regresa la estrutura default del book
        ''' </summary>
        Public Overrides Function GetDefaultBookStruct() As List(Of LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookStructure)
            ' Returns one book structure per catalog and document BAL, each built with the
            ' "COMPRAS" module key, in the order they are added; any failure is wrapped with the
            ' method name.
            Try
                Dim lBooksStruct As New List(Of CoreFoundation.eBook.BusinessLayer.CLS_BookStructure)

                '''''''''''catalogos generales
                'catalogos
                Dim DepartamentoBAL As New CLS_DepartamentoBAL
                lBooksStruct.Add(DepartamentoBAL.GetBookStructure(m_Assembly))

                '*************************************
                'Catalogos Nuevos
                Dim TipoDocumentoBAL As New CLS_TipoDocumentoBAL
                lBooksStruct.Add(TipoDocumentoBAL.GetBookStructure(m_Assembly))

                Dim ConfigGeneralBAL As New CLS_ConfigGeneralBAL
                lBooksStruct.Add(ConfigGeneralBAL.GetBookStructure(m_Assembly))
                Dim EstatusBAL As New CLS_EstatusBAL
                lBooksStruct.Add(EstatusBAL.GetBookStructure(m_Assembly))
                Dim PrioridadBAL As New CLS_PrioridadBAL
                lBooksStruct.Add(PrioridadBAL.GetBookStructure(m_Assembly))

                'TipoIVABAL
                Dim TipoIVABAL As New InventCore.BusinessLayer.CLS_TipoIVABAL
                ' Several BALs here are written with the inventory core namespace, while others
                ' are resolved through the imports at the top of the file.
                lBooksStruct.Add(TipoIVABAL.GetBookStructure(m_Assembly))

                Dim CLS_SiNoBAL As New InventCore.BusinessLayer.CLS_SiNoBAL
                lBooksStruct.Add(CLS_SiNoBAL.GetBookStructure(m_Assembly))

                'TipoOrdenacionBAL
                Dim TipoOrdenaionBAL As New InventCore.BusinessLayer.CLS_TipoOrdenacionBAL
                lBooksStruct.Add(TipoOrdenaionBAL.GetBookStructure(m_Assembly))

                'grupos de articulos
                Dim GrupoArticuloBAL As New InventCore.BusinessLayer.CLS_GrupoArticuloBAL
                lBooksStruct.Add(GrupoArticuloBAL.GetBookStructure(m_Assembly))

                'UnidadEmpaqueBAL
                Dim UnidadEmpaqueBAL As New InventCore.BusinessLayer.CLS_UnidadEmpaqueBAL
                lBooksStruct.Add(UnidadEmpaqueBAL.GetBookStructure(m_Assembly))

                'TipoDescuentoBAL
                Dim TipoDesctuoBAL As New InventCore.BusinessLayer.CLS_TipoDescuentoBAL
                lBooksStruct.Add(TipoDesctuoBAL.GetBookStructure(m_Assembly))

                'DiasCreditoBAL
                Dim DiasCreditoBAL As New InventCore.BusinessLayer.CLS_DiasCreditoBAL
                lBooksStruct.Add(DiasCreditoBAL.GetBookStructure(m_Assembly))

                'proveedores
                Dim ProviderBAL As New CLS_SupplierBAL
                lBooksStruct.Add(ProviderBAL.GetBookStructure(m_Assembly))
                ' The supplier BAL adds two entries: its book structure and the structure for
                ' supplier users.
                lBooksStruct.Add(ProviderBAL.GetBookStructureSupplierUsers(m_Assembly))

                'lista de precios
                Dim ListaPreciosBAL As New CLS_ListaPreciosBAL
                lBooksStruct.Add(ListaPreciosBAL.GetBookStructure(m_Assembly))

                'catalogo de articulos
                Dim productBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_ProductBAL
                ' The product structure comes from the DefaultBooks product BAL, the same
                ' namespace as the CLS_Book and CLS_Template classes the product view code uses to
                ' load "eProduct".
                lBooksStruct.Add(productBAL.GetBookStructure(m_Assembly))

                'DocumentoGeneralBAL
                Dim DocumentoGeneralBAL As New CLS_DocumentoGeneralBAL
                lBooksStruct.Add(DocumentoGeneralBAL.GetBookStructure(m_Assembly))


                Return lBooksStruct

            Catch ex As Exception
                Dim ErrMsg As String = String.Format("CLS_ChkCompras.GetDefaultBookStruct: {0}", ex.Message)
                Console.WriteLine(ErrMsg)
                Throw New Exception(ErrMsg)
            End Try
        End Function


#Region "Etapa II Generación de Reportes"
        Private Sub InsertaReportsDefault()
            Dim ReportBAL As New CLS_BasicReportBAL
            ReportBAL.CreateBasicReports()
        End Sub
#End Region

        Private Sub InsertaReporteEnBook()
            Dim DocGeneralBAL As New CLS_DocumentoGeneralBAL
            DocGeneralBAL.InsertarReporteDocumentoGeneral()
        End Sub

        ''' <summary>
        ''' Metodo que crea las vistas del book.
        ''' </summary>
        Private Function GetOrCreateVieweProduct(ByVal ViewName As String) As Integer
            ' Returns the Id of a template named ViewName if one exists. Otherwise it builds a
            ' view over the "eProduct" book from the "eProduct" base template's fields, changes
            ' validation, visibility, labels, layout, tab order and helps, saves it and returns
            ' the saved Id.
            Try
                Dim dRes As Integer = -1
                Dim templateBAL As CoreFoundation.eBook.BusinessLayer.CLS_Template
                Dim ProductoBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_ProductBAL
                Dim entBook As CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                Dim bookBAL As CoreFoundation.eBook.BusinessLayer.CLS_Book
                Dim TemplateBaseBAL As CoreFoundation.eBook.BusinessLayer.CLS_Template
                Dim objView As CoreFoundation.eBook.BusinessLayer.CLS_View


                objView = New CoreFoundation.eBook.BusinessLayer.CLS_View
                bookBAL = New CoreFoundation.eBook.BusinessLayer.CLS_Book

                entBook = bookBAL.GetBook("eProduct")
                ' The template is loaded by name; an Id above 0 means a view with this name was
                ' saved before, so its Id is returned and the adjustments below are skipped.
                templateBAL = New CoreFoundation.eBook.BusinessLayer.CLS_Template(ViewName)
                TemplateBaseBAL = New CoreFoundation.eBook.BusinessLayer.CLS_Template("eProduct")
                If Not templateBAL Is Nothing And templateBAL.Id > 0 Then
                    Return templateBAL.Id
                End If

                With objView
                    .Description = ViewName
                    ' The view starts from the base template's fields, then only the fields
                    ' fetched below are changed; all other fields keep the base settings.
                    .Fields = TemplateBaseBAL.Fields
                    .BookId = entBook.Id
                    .ParentTemplate = entBook.Id
                    'ajustes a la estructura del template

                    Dim FLDNumDo As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Clave", "E"c))
                    Dim FLDdesc As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Descripcion", "E"c))
                    Dim FLDdescl As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("DescripcionLarga", "E"c))

                    Dim FLDCve_Gpo As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("IdCategoria", "E"c))
                    Dim CostoUnit As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("ValorUnitario", "E"c))
                    Dim FLDTax As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Impuesto", "E"c))
                    Dim FLDCveMoneda As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("IdMoneda", "E"c))

                    Dim FLDCod_Pro As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("CodigoProducto", "E"c))
                    Dim FLDUniMed As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Medida", "E"c))
                    Dim FLDCta_Cont_Egr As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("CveCtaContable", "E"c))

                    Dim FLDUniEmp As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Empaque", "E"c))
                    Dim FLDagrupa1 As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Agrupacion1", "E"c))
                    Dim FLDagrupa2 As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Agrupacion2", "E"c))
                    Dim FLDCan_EMP As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("CanEmp", "E"c))


                    Dim FLDCan_UM As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("CanUM", "E"c))
                    Dim FLDCan_Min As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("CantidadMinima", "E"c))
                    Dim FLDCan_Max As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("CantidadMaxima", "E"c))
                    Dim FLDPrecLista2 As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("PrecioDeVenta2", "E"c))
                    Dim FLDPrecLista3 As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("PrecioDeVenta3", "E"c))
                    Dim FLDPrecLista4 As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("PrecioDeVenta4", "E"c))

                    Dim FLDPeso As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Peso", "E"c))
                    Dim FLDUni_Trans As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Impuestos", "E"c))
                    Dim FLDImp_Multid As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Impuestos_multid", "E"c))

                    Dim Exist_Teor_Cargo As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Exis_TeorC", "E"c))
                    Dim Exist_Teor_Unid As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Exis_TeorU", "E"c))
                    Dim Ult_Precio_Unit As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Ult_Prec", "E"c))
                    Dim Ult_Fecha_Ent As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("fha_ent", "E"c))
                    Dim Ult_Precio_Sal As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("Ult_Prsa", "E"c))
                    Dim Ult_Fecha_Sal As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("fhaSal", "E"c))

                    Dim FLDERange1 As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("PrecioMinimo", "E"c))
                    Dim FLDERange2 As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("PrecioMaximo", "E"c))

                    'recuperamos campos especiales
                    Dim FLDIEPS As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields = (.Fields.GetField("IEPS", "E"c))

                    '//aplicamos validaciones especiales
                    FLDNumDo.SpecialValidation = "Inventarios_ValidarcLAVEArticulo"
                    FLDdesc.SpecialValidation = "Inventarios_ValidarNombreArticulo"

                    ''''hacemos campos obligatorios
                    FLDTax.isMandatory = True
                    FLDagrupa1.isMandatory = True
                    FLDIEPS.isMandatory = True

                    FLDERange1.isMandatory = False
                    FLDERange2.isMandatory = False

                    FLDERange1.Hide = False
                    FLDERange2.Hide = False
                    FLDIEPS.Hide = False
                    FLDTax.Hide = False

                    ' The currency field is both hidden and not required, so the form neither
                    ' shows it nor asks for it.
                    FLDCveMoneda.isMandatory = False
                    FLDCveMoneda.Hide = True



                    FLDUniEmp.Hide = False
                    FLDagrupa1.Hide = False
                    FLDagrupa2.Hide = False
                    FLDCan_EMP.Hide = False
                    FLDCan_UM.Hide = False
                    FLDCan_Min.Hide = False
                    FLDCan_Max.Hide = False
                    FLDPrecLista2.Hide = False
                    FLDPrecLista3.Hide = False
                    FLDPrecLista4.Hide = False
                    FLDPeso.Hide = False
                    ' The "Impuestos" field is hidden but left editable, unlike the stock and
                    ' last-price fields below.
                    FLDUni_Trans.Hide = True
                    Exist_Teor_Cargo.Hide = False
                    Exist_Teor_Unid.Hide = False
                    Ult_Precio_Unit.Hide = False
                    Ult_Fecha_Ent.Hide = False
                    Ult_Precio_Sal.Hide = False
                    Ult_Fecha_Sal.Hide = False

                    FLDUni_Trans.Read_Only = False
                    ' Theoretical stock and last entry or exit price and date fields are visible
                    ' but read-only, and the numeric ones default to 0.
                    Exist_Teor_Cargo.Read_Only = True
                    Exist_Teor_Unid.Read_Only = True
                    Ult_Precio_Unit.Read_Only = True
                    Ult_Fecha_Ent.Read_Only = True
                    Ult_Precio_Sal.Read_Only = True
                    Ult_Fecha_Sal.Read_Only = True

                    Exist_Teor_Cargo.DefaultValue = 0
                    Exist_Teor_Unid.DefaultValue = 0
                    FLDTax.DefaultValue = 0
                    Ult_Precio_Unit.DefaultValue = 0
                    Ult_Precio_Sal.DefaultValue = 0
                    FLDIEPS.DefaultValue = 0

                    'Modificando algunas descripciones
                    FLDIEPS.Description = "Porcentaje IEPS"
                    FLDTax.Description = "Porentaje IVA"
                    CostoUnit.Description = "Precio Unitario"

                    '***************************************************
                    '***        Coordenada X             Coordenada Y
                    '***  Renglon 1  *********************************
                    '***************************************************
                    FLDdesc.Coord_X = 5
                    FLDdesc.Coord_Y = 26

                    '***************************************************
                    '***        Coordenada X             Coordenada Y
                    '***  Renglon 3  *********************************
                    '***************************************************
                    FLDdescl.Coord_X = 5
                    FLDdescl.Coord_Y = 47

                    FLDCod_Pro.Coord_X = 5
                    FLDCod_Pro.Coord_Y = 173

                    '***************************************************
                    '***        Coordenada X             Coordenada Y
                    '***  Renglon 4  *********************************
                    '***************************************************
                    FLDUniEmp.Coord_X = 5
                    FLDUniEmp.Coord_Y = 236
                    FLDagrupa1.Coord_X = 5
                    FLDagrupa1.Coord_Y = 257
                    FLDagrupa2.Coord_X = 5
                    FLDagrupa2.Coord_Y = 278

                    '***************************************************
                    '***        Coordenada X             Coordenada Y
                    '***  Renglon 14 *********************************
                    '***************************************************
                    FLDUni_Trans.Coord_X = 388
                    FLDUni_Trans.Coord_Y = 171

                    Ult_Fecha_Ent.Coord_X = 757
                    Ult_Fecha_Ent.Coord_Y = 115

                    Ult_Fecha_Sal.Coord_X = 766
                    Ult_Fecha_Sal.Coord_Y = 94

                    '***************************************************
                    '***        Coordenada X             Coordenada Y
                    '***  Renglon  *********************************
                    '***************************************************
                    FLDCve_Gpo.Coord_X = 5
                    FLDCve_Gpo.Coord_Y = 68

                    '***************************************************
                    '***        Coordenada X             Coordenada Y
                    '***  Renglon  *********************************
                    '***************************************************
                    CostoUnit.Coord_X = 5
                    CostoUnit.Coord_Y = 89

                    FLDTax.Coord_X = 5
                    FLDTax.Coord_Y = 110

                    FLDIEPS.Coord_X = 5
                    FLDIEPS.Coord_Y = 131

                    FLDCveMoneda.Coord_X = 5
                    FLDCveMoneda.Coord_Y = 152


                    ' The middle column also steps by 21: pack quantity at Y 66, unit quantity 87,
                    ' minimum 108, maximum 129, weight 150, price range 171 and 192.
                    FLDCan_EMP.Coord_X = 393
                    FLDCan_EMP.Coord_Y = 66

                    FLDCan_UM.Coord_X = 375
                    FLDCan_UM.Coord_Y = 87

                    FLDCan_Min.Coord_X = 393
                    FLDCan_Min.Coord_Y = 108

                    FLDCan_Max.Coord_X = 393
                    FLDCan_Max.Coord_Y = 129

                    FLDPrecLista2.Coord_X = 5
                    FLDPrecLista2.Coord_Y = 299

                    FLDPrecLista3.Coord_X = 5
                    FLDPrecLista3.Coord_Y = 320

                    FLDPrecLista4.Coord_X = 5
                    FLDPrecLista4.Coord_Y = 341

                    FLDPeso.Coord_X = 393
                    FLDPeso.Coord_Y = 150

                    FLDERange1.Coord_X = 393
                    FLDERange1.Coord_Y = 171

                    FLDERange2.Coord_X = 393
                    FLDERange2.Coord_Y = 192


                    FLDImp_Multid.Coord_X = 303
                    FLDImp_Multid.Coord_Y = 192

                    ' The far-right read-only fields step by 21 as well: Y 10, 31, 52, 73, 94 and
                    ' 115.
                    Exist_Teor_Cargo.Coord_X = 757
                    Exist_Teor_Cargo.Coord_Y = 10

                    Exist_Teor_Unid.Coord_X = 757
                    Exist_Teor_Unid.Coord_Y = 31

                    Ult_Precio_Unit.Coord_X = 753
                    Ult_Precio_Unit.Coord_Y = 52

                    Ult_Precio_Sal.Coord_X = 762
                    Ult_Precio_Sal.Coord_Y = 73

                    '***************************************************
                    '***        Coordenada X             Coordenada Y
                    '***  Renglon  *********************************
                    '***************************************************
                    FLDNumDo.Coord_X = 5
                    FLDNumDo.Coord_Y = 5

                    FLDUniMed.Coord_X = 5
                    FLDUniMed.Coord_Y = 194

                    FLDCta_Cont_Egr.Coord_X = 5
                    FLDCta_Cont_Egr.Coord_Y = 215

                    '''''TabIndexes
                    FLDIEPS.TabIndex = 25

                    FLDPrecLista2.TabIndex = 60
                    FLDPrecLista3.TabIndex = 65
                    FLDPrecLista4.TabIndex = 70

                    FLDCan_EMP.TabIndex = 75
                    FLDCan_UM.TabIndex = 80
                    FLDCan_Min.TabIndex = 85
                    FLDCan_Max.TabIndex = 90

                    FLDPeso.TabIndex = 95
                    FLDERange1.TabIndex = 100
                    FLDERange2.TabIndex = 105

                    Exist_Teor_Cargo.TabIndex = 110
                    Exist_Teor_Unid.TabIndex = 115

                    Ult_Precio_Unit.TabIndex = 120
                    Ult_Precio_Sal.TabIndex = 125

                    Ult_Fecha_Sal.TabIndex = 130

                    Ult_Fecha_Ent.TabIndex = 135

                    '*****************************************************
                    'agregamos las ayudas necesarias a los campos
                    '****************************************************
                    Dim UnidadEmpaqueBAL As New CLS_UnidadEmpaqueBAL
                    ' Unit of measure and packaging share one help: the Id returned for the unit
                    ' and packaging help is assigned to both fields.
                    FLDUniMed.HelpId = UnidadEmpaqueBAL.GetHelp_UnidadEmpaque()
                    FLDUniEmp.HelpId = FLDUniMed.HelpId


                    '***************************************************
                    'Agregamos la ayida de Grupo de Articukos
                    '**************************************************
                    Dim GrupoArticuloBAL As New CLS_GrupoArticuloBAL
                    ' The first grouping field uses the article group help, matching the group
                    ' catalog that InsertaAyudaDefault registers.
                    FLDagrupa1.HelpId = GrupoArticuloBAL.GetHelp_GrupoArticulo()
                End With
                ' Save returns the new view's Id, which replaces the initial -1 and is returned.
                dRes = objView.Save()

                Return dRes
            Catch ex As Exception
                Dim ErrMsg As String = String.Format("CLS_ChkInventBAL.GetOrCreateVieweProduct: {0}", ex.Message)
                ' Unlike the other handlers, the original exception is kept as the inner
                ' exception.
                Throw New Exception(ErrMsg, ex)
            End Try
        End Function

        ''' <summary>
        ''' Returns the subset with code "SubSet-" plus ViewName if it exists, otherwise creates it
        ''' from the template of the same name. For "ARTICULOS" the code is "SubSet-ARTICULOS",
        ''' which the "Catálogo de artículos" option looks up.
        ''' </summary>
        Public Function GetOrCreateSubsetProduct(ByVal ViewName As String) As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
            Dim SubsetRes As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = Nothing

            Dim subSetBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            Dim entSubsetInfo As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = subSetBAL.GetSubSetConfiguration("SubSet-" & ViewName)

            If Not entSubsetInfo Is Nothing Then
                SubsetRes = entSubsetInfo
            Else
                ' A new subset needs the template; its Id is 0 or less when
                ' GetOrCreateVieweProduct has not saved a view under this name.
                Dim tmplBAL As New CoreFoundation.eBook.BusinessLayer.CLS_Template(ViewName)
                Dim ViewTemplatepId As Integer = tmplBAL.Id

                If ViewTemplatepId > 0 Then
                    entSubsetInfo = New CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                    With entSubsetInfo
                        .Code = "SubSet-" & ViewName
                        ' The subset's source is the template, identified by the template Id,
                        ' rather than a book.
                        .SourceType = CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Template
                        .SourceId = ViewTemplatepId
                        .Title = ViewName
                        ' Email export is off; Excel export and preview are on, and records can be
                        ' added and edited.
                        .DisplayEmailButton = False
                        .DisplayExcelButton = True
                        .DisplayPreviewButton = True
                        .AllowNew = True
                        .AllowEdit = True
                        .ReadOnly = False
                    End With
                    ' Save's return value becomes the subset's Id before it is returned, so
                    ' callers receive the stored Id.
                    entSubsetInfo.Id = subSetBAL.Save(entSubsetInfo)
                    SubsetRes = entSubsetInfo
                Else
                    'no se encontro la vista
                End If
            End If

            ' Nothing is returned without an error when no template exists; InsertaSubSetDefault
            ' ignores the result, so a missing view leaves the product subset absent for
            ' VerifyCompMenu.
            Return SubsetRes
        End Function


    End Class
End Namespace
