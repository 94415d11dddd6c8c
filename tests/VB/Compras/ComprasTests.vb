Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.PROCNASA
Imports InventCore = LORVAVEX.MINETRA.Satelites.InventCore.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports Supplier = LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports SupplierInfo = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo

''' <summary>
''' The purchasing module (002) against the SQL Server stand-in, behind the licence check: the test
''' sets CONFIG and gUsuario and installs the module as the launcher does (CLS_ChkCompras), then runs
''' each task through the module's own classes. The tasks that answer with message boxes are run with a
''' timer that reads and closes them.
''' </summary>
<Collection("Compras")>
Public Class ComprasTests

    Private Shared Installed As Boolean
    Private ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant()

    Public Sub New()
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = 1, .Login = "prueba"}
        If Not Installed Then Call New CLS_ChkCompras().ExecuteAssemblyBookStructure()
        Installed = True
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' Runs act and gives the texts of the message boxes it showed (each one closed).
    ''' </summary>
    Private Shared Function Messages(ByVal act As Action) As List(Of String)
        Return WithDialogs(act, Sub(box) box.Close())
    End Function

    Private Shared Function Linea(ByVal codigo As String, Optional ByVal precio As Double = 0, Optional ByVal autorizar As Double = 0, Optional ByVal folioProveedor As Integer = 0) As CLS_DocumentoGeneralDETInfo
        Return New CLS_DocumentoGeneralDETInfo With {.Codigo = codigo, .Descripcion = "Artículo " & codigo, .Cantidad = 5, .PrecioUnitario = precio, .PorcIVA = 16,
            .PorcIEPS = 8, .CantAutCompra = autorizar, .FolioProveedor = folioProveedor, .Notas = "nota " & codigo}
    End Function

    ''' <summary>
    ''' Saves a document of that type and status with the lines given; returns it with its number.
    ''' </summary>
    Private Function Documento(ByVal tipo As Integer, ByVal estatus As String, ByVal ParamArray lineas() As CLS_DocumentoGeneralDETInfo) As CLS_DocumentoGeneralInfo
        Dim doc As New CLS_DocumentoGeneralInfo With {.TipodeDocumento = tipo, .Estatus = estatus, .ClaveDepartamen = "99", .NombreDepartame = "Departamento para Ajustes",
            .FechaDocumento = New Date(2024, 3, 5), .FechaEntrega = New Date(2024, 3, 12), .Prioridad = "E", .Observaciones1 = Tag, .Uso = "Oficina"}
        doc.Detalle.AddRange(lineas)
        doc.Id = New CLS_DocumentoGeneralBAL().Save(doc)
        Return doc
    End Function

    Private Shared Function Proveedor(ByVal rfc As String) As Integer
        Return New Supplier.CLS_SupplierBAL().Save(New SupplierInfo With {.RFC = rfc, .RazonSocial = "Proveedor " & rfc, .NombreComercial = rfc})
    End Function

    Private Shared Function Sql(ByVal text As String) As DataTable
        Return DataAccess.SqlHelper.ExecuteDatatable(text, [GLOBAL].CONFIG.SystemConnectionString)
    End Function

    ''' <summary>
    ''' A book of the inventory module (which is not here) as it would declare it: "name[:TYPE]" fields, lines after "|".
    ''' </summary>
    Private Shared Sub LibroInventario(ByVal key As String, ByVal fields As String)
        Dim template As New CLS_Template With {.Description = key}
        Dim section As Char = "E"c
        For Each spec As String In fields.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If spec = "|" Then section = "D"c : Continue For
            template.Fields.Add(New CLS_Template_Fields With {.FieldName = spec.Split(":"c)(0), .FieldType = If(spec.Contains(":"), spec.Split(":"c)(1), "TEXTO"), .SectionType = section})
        Next
        Dim result As Boolean
        Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("PRUEBAS", New CLS_BookInfo With {.Name = key, .Description = key}, key, template), result)
    End Sub
#End Region

    ''' <summary>
    ''' The launcher's calls install the module's books, seed rows, subsets, menu tree,
    ''' alert and ribbon; a second verification adds no second menu, ribbon or warehouse
    ''' requisition entry under the inventory's "Salidas".
    ''' </summary>
    <Fact>
    Public Sub ModuleInstallsItsBooksMenuAndRibbonAsTheLauncherCallsIt()
        Dim salidas As List(Of CLS_MenuInfo) = New CLS_MENU().FindBy(New CLS_MenuInfo With {.ProgramCode = "INVENT", .ParentId = 0, .OptionName = "Salidas"})
        Dim salidasId As Integer = If(salidas.Count > 0, salidas(0).Id, New CLS_MENU().CreateMenuItem(0, "Salidas", "", "INVENT"))
        Dim modulo As New CLS_ChkCompras
        Assert.Equal("ComprasNet", modulo.GetAssemblyName())
        Dim books As List(Of CLS_BookStructure) = modulo.GetDefaultBookStruct()
        Assert.Equal(17, books.Count)
        Assert.Equal(0, modulo.ExecuteAssemblyBookStructure())
        Assert.Equal(0, modulo.ExecuteAssemblyBookStructure())
        Assert.Single(New CLS_MENU().FindBy(New CLS_MenuInfo With {.ProgramCode = "ComprasNET", .ParentId = salidasId, .OptionName = "Req. De Almacen"}))
        Assert.All(books, Sub(b) Assert.True(New CLS_Book().GetId(b.Book.Name) > 0, b.Book.Name))

        Dim roots As List(Of CLS_MenuInfo) = New CLS_MENU().FindBy(New CLS_MenuInfo With {.ProgramCode = "ComprasNET", .ParentId = 0})
        Assert.Equal("ComprasNet", Assert.Single(roots).OptionName)
        Dim subset As CLS_SubsetInfo = New CLS_SubSet().GetSubSetConfiguration("SubSet-REQUISICION99-ACTIVOS")
        Assert.Equal(New CLS_Template("REQUISICION99").Id, subset.SourceId)
        Dim options As DataTable = New CLS_RibbonConfiguration().GetOptionMenu()
        Assert.Single(options.Select("Opcion = 'Departamento para Ajustes-Activos'"))
        Dim ribbon As DataRow() = New CLS_RibbonConfiguration().GetSimpleTable().Select("ProgramCode = 'ComprasNET'")
        Assert.Equal(1, ribbon.Count(Function(r) CInt(r("ItemType")) = 0))
        Assert.Equal(7, ribbon.Count(Function(r) CInt(r("ItemType")) = 2))
        Assert.True(New CLS_AlertasConfigBAL().GetId("FECHA DE COMPRAS") > 0)
        Assert.Equal(1, Sql("SELECT * FROM sys.triggers WHERE name = 'AFECTADOCUMENTO_INSERT'").Rows.Count)
        Assert.Equal("2", New CLS_Template("ORDEN DE COMPRA").Fields.GetField("TipodeDocumento", "E"c).DefaultValue)
    End Sub

    ''' <summary>
    ''' The article view is made from the eProduct template with the module's validations and
    ''' helps, and its subset lists it.
    ''' </summary>
    <Fact>
    Public Sub ArticleViewAndSubsetAreMadeFromTheProductTemplate()
        Dim view As New CLS_Template("ARTICULOS")
        Assert.Equal("Inventarios_ValidarcLAVEArticulo", view.Fields.GetField("Clave", "E"c).SpecialValidation)
        Assert.True(view.Fields.GetField("IdMoneda", "E"c).Hide)
        Assert.Equal(New InventCore.CLS_GrupoArticuloBAL().GetHelp_GrupoArticulo(), view.Fields.GetField("Agrupacion1", "E"c).HelpId)
        Dim subset As CLS_SubsetInfo = New CLS_ChkCompras().GetOrCreateSubsetProduct("ARTICULOS")
        Assert.Equal(view.Id, subset.SourceId)
        Assert.Equal(CLS_SubsetInfo.eSubSetSourceType.Template, subset.SourceType)
    End Sub

    ''' <summary>
    ''' The settings row is seeded (with its adjustment supplier), saved and read back, and its
    ''' fields point at their helps and bindings.
    ''' </summary>
    <Fact>
    Public Sub GeneralSettingsAreSeededSavedAndBoundToTheirCatalogues()
        Dim bal As New CLS_ConfigGeneralBAL
        Dim config As CLS_ConfigGeneralInfo = bal.GetEntityObject("num_doc = 1")
        Assert.Equal("2", config.ID_OC)
        Assert.Equal("99", config.ProvAjuste)
        Assert.Equal("Proveedor para Ajustes", New InventCore.CLS_SupplierBAL().GetSupplierByRFC("99").RazonSocial)
        config.NomEmpresa = "Empresa " & Tag
        Assert.Equal(1, bal.Save(config))
        Assert.Equal("Empresa " & Tag, bal.GetEntityObject("num_doc = 1").NomEmpresa)

        Dim templateId As Integer = New CLS_Book().GetBook(CLS_ConfigGeneralBAL.BookName).TemplateId
        Dim fields As New CLS_Template With {.Id = templateId}
        Assert.Equal(New InventCore.CLS_DepartamentoBAL().GetHelp_Departamento(), fields.Fields.GetField("DeptoAjustes", "E"c).HelpId)
        Assert.Equal("RFC", fields.Fields.GetField("ProvAjuste", "E"c).BindingField)
        Assert.True(fields.Fields.GetField("ProvAjuste", "E"c).isKeyField)
    End Sub

    ''' <summary>
    ''' The priorities are seeded, a new one is saved, and their help is made once.
    ''' </summary>
    <Fact>
    Public Sub PrioritiesAreSeededSavedAndHaveOneHelp()
        Dim bal As New CLS_PrioridadBAL
        Dim id As Integer = bal.Save(New CLS_PrioridadInfo With {.Clave = Tag, .Descripcion = "URGENTE"})
        Dim all As List(Of CLS_PrioridadInfo) = bal.GetPrioridad()
        Assert.Contains(all, Function(p) p.Clave = "E" AndAlso p.Descripcion = "ESPECIAL")
        Assert.Contains(all, Function(p) p.Id = id AndAlso p.Descripcion = "URGENTE")
        Assert.True(bal.GetHelp_Prioridad() > 0)
        Assert.Equal(bal.GetHelp_Prioridad(), bal.GetHelp_Prioridad())
    End Sub

    ''' <summary>
    ''' The eight document types are seeded and read, and a filter by type is made once.
    ''' </summary>
    <Fact>
    Public Sub DocumentTypesAreSeededReadAndFiltered()
        Dim bal As New CLS_TipoDocumentoBAL
        Dim types As List(Of CLS_TipoDocumentoInfo) = bal.GetTipoDocumento()
        Assert.Equal("ORDEN DE COMPRA INSUMOS", types.Single(Function(t) t.TipodeDocumento = 2).Nombre)
        Assert.Equal(8, types.Select(Function(t) t.TipodeDocumento).Distinct().Count())
        Dim filterId As Integer = bal.GetFilter_TipoDocumento(CLS_DocumentoGeneralBAL.BookName, "5")
        Assert.True(filterId > 0)
        Assert.Equal(filterId, bal.GetFilter_TipoDocumento(CLS_DocumentoGeneralBAL.BookName, "5"))
        Assert.Equal("REQUISICION DE COMPRA", New CLS_TipoDocumentoDAL().GetEntityObject(types.Single(Function(t) t.TipodeDocumento = 5).Id).Nombre)
    End Sub

    ''' <summary>
    ''' A document is saved with its lines (taking its type's next folio), read back by number
    ''' and by filter, rewritten with other lines, and replicated.
    ''' </summary>
    <Fact>
    Public Sub DocumentIsSavedReadRewrittenAndReplicated()
        Dim nextFolio As Double = New CLS_TipoDocumentoBAL().GetTipoDocumento().Single(Function(t) t.TipodeDocumento = 6).NextFolio
        Dim doc As CLS_DocumentoGeneralInfo = Documento(6, "N", Linea("A1", 10), Linea("A2", 20))
        Dim bal As New CLS_DocumentoGeneralBAL
        Dim read As CLS_DocumentoGeneralInfo = bal.GetEntityObject(doc.Id)
        Assert.Equal(CStr(nextFolio), read.OrdendeCompra)
        Assert.Equal(New Date(2024, 3, 12), read.FechaEntrega)
        Assert.Equal({"A1", "A2"}, read.Detalle.Select(Function(l) l.Codigo).ToArray())
        Assert.Equal(doc.Id, bal.GetEntityObject(String.Format("Observaciones1 = '{0}'", Tag)).Id)

        read.Detalle.RemoveAt(0)
        read.Estatus = "F"
        bal.Save(read)
        Dim rewritten As CLS_DocumentoGeneralInfo = bal.GetEntityObject(doc.Id)
        Assert.Equal("F", rewritten.Estatus)
        Assert.Equal("A2", Assert.Single(rewritten.Detalle).Codigo)
        Assert.Contains(New CLS_DocumentoGeneralDAL().GetDocumentosXFiltro("TipodeDocumento = 6"), Function(d) d.Id = doc.Id)

        rewritten.Uso = "Replicado"
        Call New CLS_DocumentoGeneralDAL().Replicate(rewritten, [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal("Replicado", bal.GetEntityObject(doc.Id).Uso)
    End Sub

    ''' <summary>
    ''' The statuses are seeded, written and read.
    ''' </summary>
    <Fact>
    Public Sub StatusesAreSeededWrittenAndRead()
        Dim dal As New CLS_EstatusDAL
        Dim id As Integer = dal.Insert(New CLS_EstatusInfo With {.Clave = Tag, .Descripcion = "EN REVISION"})
        Assert.Equal("EN REVISION", dal.GetEntityObject(id).Descripcion)
        Assert.Contains(dal.GetEstatus(), Function(e) e.Clave = "SP" AndAlso e.Descripcion = "SURTIDO PARCIAL")
    End Sub

    ''' <summary>
    ''' A status replicated into a database that lacks it keeps its number there, so replicating
    ''' it again updates that row.
    ''' </summary>
    <Fact>
    Public Sub StatusReplicatedTwiceIsOneRowUnderItsNumber()
        Dim dal As New CLS_EstatusDAL
        Dim status As New CLS_EstatusInfo With {.Id = 900001, .Clave = Tag, .Descripcion = "REPLICADO"}
        dal.Replicate(status, [GLOBAL].CONFIG.SystemConnectionString)
        status.Descripcion = "REPLICADO DE NUEVO"
        dal.Replicate(status, [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal({status.Id}, dal.GetEstatus().Where(Function(e) e.Clave = Tag).Select(Function(e) e.Id).ToArray())
        Assert.Equal("REPLICADO DE NUEVO", dal.GetEntityObject(status.Id).Descripcion)
    End Sub

    ''' <summary>
    ''' A priority, a document type and a document with its line replicated twice into a database
    ''' that lacks them are one row each there, under their own number.
    ''' </summary>
    <Fact>
    Public Sub PrioritiesTypesAndDocumentsReplicatedTwiceAreOneRowUnderTheirNumber()
        Dim cs As String = [GLOBAL].CONFIG.SystemConnectionString
        Dim prioridad As New CLS_PrioridadInfo With {.Id = 900002, .Clave = Tag, .Descripcion = "REPLICADA"}
        Dim tipo As New CLS_TipoDocumentoInfo With {.Id = 900003, .Nombre = "TIPO " & Tag, .Modificable = "N", .ControldePrecio = "N", .TipodeDocumento = 77, .NextFolio = 1, .GeneraPoliza = "N"}
        Dim doc As New CLS_DocumentoGeneralInfo With {.Id = 900004, .TipodeDocumento = 6, .Estatus = "N", .FechaDocumento = New Date(2024, 3, 5), .FechaEntrega = New Date(2024, 3, 12), .Observaciones1 = Tag}
        doc.Detalle.Add(Linea("G" & Tag, 10))
        Try
            For i As Integer = 1 To 2
                Call New CLS_PrioridadDAL().Replicate(prioridad, cs)
                Call New CLS_TipoDocumentoDAL().Replicate(tipo, cs)
                Call New CLS_DocumentoGeneralDAL().Replicate(doc, cs)
            Next
            Assert.Equal({prioridad.Id}, New CLS_PrioridadBAL().GetPrioridad().Where(Function(p) p.Clave = Tag).Select(Function(p) p.Id).ToArray())
            Assert.Equal({tipo.Id}, New CLS_TipoDocumentoBAL().GetTipoDocumento().Where(Function(t) t.Nombre = tipo.Nombre).Select(Function(t) t.Id).ToArray())
            Assert.Equal({doc.Id}, New CLS_DocumentoGeneralDAL().GetDocumentosXFiltro(String.Format("Observaciones1 = '{0}'", Tag)).Select(Function(d) d.Id).ToArray())
            Assert.Equal({doc.Id}, Sql(String.Format("SELECT num_doc FROM {0} WHERE Codigo = 'G{1}'", CLS_DocumentoGeneralDAL.DetailTableName, Tag)).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("num_doc"))).ToArray())
        Finally
            DataAccess.SqlHelper.ExecuteNonQuery("DELETE FROM " & CLS_TipoDocumentoDAL.HeaderTableName & " WHERE TipodeDocumento = 77", [GLOBAL].CONFIG.SystemConnectionString)
        End Try
    End Sub

    ''' <summary>
    ''' A supplier's price of an article is written, changed and found by filter.
    ''' </summary>
    <Fact>
    Public Sub PriceListIsWrittenChangedAndFound()
        Dim dal As New CLS_ListaPreciosDAL
        Dim info As New CLS_ListaPreciosInfo With {.ClaveProveedor = "PRO" & Tag, .ClaveArticulo = "ART" & Tag, .PrecioArticulo = 12.5, .FechaCompra = New Date(2024, 2, 1)}
        info.Id = dal.Insert(info)
        info.PrecioArticulo = 13.75
        dal.Update(info)
        Dim read As CLS_ListaPreciosInfo = dal.GetEntityObject(String.Format("ClaveArticulo = 'ART{0}'", Tag))
        Assert.Equal(13.75, read.PrecioArticulo)
        Assert.Equal(New Date(2024, 2, 1), read.FechaCompra)
        Assert.Contains(dal.GetListaPrecios(), Function(p) p.Id = info.Id)
    End Sub

    ''' <summary>
    ''' Authorizing a purchase requisition puts its authorized lines on a purchase order of
    ''' their supplier (totals with IVA and IEPS) and marks them; a line still to authorize keeps the
    ''' requisition open, and authorizing again makes nothing.
    ''' </summary>
    <Fact>
    Public Sub AuthorizingARequisitionMakesThePurchaseOrderOfItsSupplier()
        Dim rfc As String = "PRO" & Tag
        Dim folio As Integer = Proveedor(rfc)
        Dim req As CLS_DocumentoGeneralInfo = Documento(5, "N", Linea("B1", 50, 4, folio), Linea("B2", 30, 0, folio))
        Dim texts As List(Of String) = Messages(Sub() Call New CLS_BasicReportDAL().ExecuteAutorizaOrdenCompra(req.Id))

        Dim oc As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(String.Format("ClaveProveedor = '{0}' AND TipodeDocumento = 2", rfc))
        Assert.Equal({String.Format("Se ha generado correctamente la Orden de Compra: {0} (Folio: {1})", oc.OrdendeCompra, oc.Id)}, texts)
        Assert.Equal("Proveedor " & rfc, oc.NombreProveedor)
        Assert.Equal(req.Id, CInt(oc.DoctoOrigen))
        Dim line As CLS_DocumentoGeneralDETInfo = Assert.Single(oc.Detalle)
        Assert.Equal(4, line.Cantidad)
        Assert.Equal(200, line.SubTotal)
        Assert.Equal(248, oc.GranTotal)
        Dim after As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(req.Id)
        Assert.Equal("N", after.Estatus)
        Assert.Equal({True, False}, after.Detalle.Select(Function(l) l.Autorizado <> 0).ToArray())

        texts = Messages(Sub() Call New CLS_BasicReportDAL().ExecuteAutorizaOrdenCompra(req.Id))
        Assert.Equal({"No se generó ningún documento de Orden de Compra"}, texts)
    End Sub

    ''' <summary>
    ''' Authorization: a supplier's open order takes the lines of a second requisition (its totals
    ''' over all its lines), a requisition with every line authorized is marked AC, and a document of
    ''' another type is refused.
    ''' </summary>
    <Fact>
    Public Sub AuthorizationCompletesTheOpenOrderAndClosesTheRequisition()
        Dim rfc As String = "PRO" & Tag
        Dim folio As Integer = Proveedor(rfc)
        Dim dal As New CLS_BasicReportDAL
        Dim first As CLS_DocumentoGeneralInfo = Documento(5, "N", Linea("C1", 50, 4, folio))
        Dim second As CLS_DocumentoGeneralInfo = Documento(5, "N", Linea("C2", 10, 1, folio))
        Messages(Sub() Call dal.ExecuteAutorizaOrdenCompra(first.Id))
        Messages(Sub() Call dal.ExecuteAutorizaOrdenCompra(second.Id))

        Dim oc As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(String.Format("ClaveProveedor = '{0}' AND TipodeDocumento = 2", rfc))
        Assert.Equal({"C1", "C2"}, oc.Detalle.Select(Function(l) l.Codigo).ToArray())
        Assert.Equal(248 + 12.4, oc.GranTotal, 6)
        Assert.Equal("AC", New CLS_DocumentoGeneralBAL().GetEntityObject(first.Id).Estatus)
        Assert.Equal({"La requisición de compra ya ha sido autorizado previamente"}, Messages(Sub() Call dal.ExecuteAutorizaOrdenCompra(first.Id)))

        Dim other As CLS_DocumentoGeneralInfo = Documento(2, "N", Linea("C3", 10, 1, folio))
        Assert.Equal({"Este tipo de Documento no es Requisicón de Compra"}, Messages(Sub() Call dal.ExecuteAutorizaOrdenCompra(other.Id)))
    End Sub

    ''' <summary>
    ''' A line whose supplier folio has no supplier record still goes on a purchase order of its
    ''' own, and the requisition is closed.
    ''' </summary>
    <Fact>
    Public Sub AuthorizingALineOfAnUnknownSupplierMakesItsOrder()
        Dim req As CLS_DocumentoGeneralInfo = Documento(5, "N", Linea("F1", 50, 4, 999999))
        Dim texts As List(Of String) = Messages(Sub() Call New CLS_BasicReportDAL().ExecuteAutorizaOrdenCompra(req.Id))

        Dim oc As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(String.Format("DoctoOrigen = {0} AND TipodeDocumento = 2", req.Id))
        Assert.Equal({String.Format("Se ha generado correctamente la Orden de Compra: {0} (Folio: {1})", oc.OrdendeCompra, oc.Id)}, texts)
        Assert.Equal("F1", Assert.Single(oc.Detalle).Codigo)
        Assert.Equal("AC", New CLS_DocumentoGeneralBAL().GetEntityObject(req.Id).Estatus)
    End Sub

    ''' <summary>
    ''' The inventory module's settings (issue type 9) and general document book, and an article in
    ''' stock (10 units worth 1500) for the fill of a requisition.
    ''' </summary>
    Private Function ArticuloEnExistencia() As String
        LibroInventario("INV_Config_General", "ID_SC fhaSistema:FECHA")
        If New InventCore.CLS_ConfigGeneralBAL().GetEntityObject("num_doc = 1") Is Nothing Then
            Functions.InsertinBook("INV_Config_General", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ID_SC", "9"), New CLS_FieldValues("fhaSistema", New Date(2024, 3, 5))}, Nothing)
        End If
        Dim made As Boolean
        Call New CLS_Book().VerifyBookStruct(New InventCore.CLS_DocumentoGeneralBAL().GetBookStructure("InventCore"), made)
        Functions.InsertinBook("eProduct", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "ART" & Tag), New CLS_FieldValues("Descripcion", "Papel"),
            New CLS_FieldValues("Exis_TeorU", 10), New CLS_FieldValues("Exis_TeorC", 1500), New CLS_FieldValues("CantidadMinima", 2),
            New CLS_FieldValues("CantidadMaxima", 20), New CLS_FieldValues("Impuesto", 16), New CLS_FieldValues("IEPS", 0)}, Nothing)
        Return "ART" & Tag
    End Function

    Private Function Requisicion(ByVal codigo As String, ByVal existencia As Double) As CLS_DocumentoGeneralInfo
        Dim line As CLS_DocumentoGeneralDETInfo = Linea(codigo)
        With line
            .Existencia = existencia : .Minimo = 2 : .Maximo = 20 : .CantSalidas = 3 : .CantReqCompra = 2 : .CantReqAlmacen = 1
        End With
        Return Documento(1, "PS", line)
    End Function

    ''' <summary>
    ''' Filling a requisition issues the stock it can (an inventory document priced at the
    ''' article's average cost), asks purchasing and the warehouse for the rest, and links them to it.
    ''' </summary>
    <Fact>
    Public Sub FillingARequisitionIssuesStockAndRequestsTheRest()
        Dim req As CLS_DocumentoGeneralInfo = Requisicion(ArticuloEnExistencia(), 10)
        Dim texts As List(Of String) = Messages(Sub() Call New CLS_BasicReportDAL().ExecuteSurteRequisicion(req.Id))

        Dim filled As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(req.Id)
        Assert.Equal("SP", filled.Estatus)
        Assert.StartsWith("Se generó correctamente Docto de Salida a Depto. Folio: " & filled.DoctoSD, Assert.Single(texts))
        Dim issue As DataTable = Sql(String.Format("SELECT e.TipodeDocumento, e.Estatus, d.Cantidad, d.PrecioUnitario, d.ValorIVA FROM {0} e INNER JOIN {1} d ON d.num_doc = e.NUM_DOC WHERE e.NUM_DOC = {2}",
            Functions.GetHeaderTableName(InventCore.CLS_DocumentoGeneralBAL.BookName), Functions.GetDetailTableName(InventCore.CLS_DocumentoGeneralBAL.BookName, Nothing), filled.DoctoSD))
        Assert.Equal({"9", "A", "3", "150"}, issue.Rows(0).ItemArray.Take(4).Select(Function(v) CStr(v)).ToArray())
        Assert.Equal(72.0, CDbl(issue.Rows(0)("ValorIVA")), 6)

        Dim compra As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(CInt(filled.DoctoRC))
        Assert.Equal({"5", "N", "2"}, {CStr(compra.TipodeDocumento), compra.Estatus, CStr(Assert.Single(compra.Detalle).Cantidad)})
        Dim almacen As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(CInt(filled.DoctoRA))
        Assert.Equal({"1", "PS", "1"}, {CStr(almacen.TipodeDocumento), almacen.Estatus, CStr(Assert.Single(almacen.Detalle).Cantidad)})
        Assert.Equal(req.Id, CInt(almacen.DoctoOrigen))
    End Sub

    ''' <summary>
    ''' Filling refuses a requisition of a project without the inventory module's books, one whose
    ''' article moved since it was written (nothing is saved) and one already filled.
    ''' </summary>
    <Fact>
    Public Sub FillingRefusesMovedStockAndFilledRequisitions()
        Dim articulo As String = ArticuloEnExistencia()
        Dim req As CLS_DocumentoGeneralInfo = Requisicion(articulo, 8)
        Dim dal As New CLS_BasicReportDAL
        Dim libro As String = "UPDATE dbconf_bloq SET estatus = '{0}' WHERE des_bloq = '" & InventCore.CLS_ConfigGeneralBAL.BookName & "'"
        DataAccess.SqlHelper.ExecuteNonQuery(String.Format(libro, "B"), [GLOBAL].CONFIG.SystemConnectionString)
        Try
            Assert.Equal({"Este proyecto no tiene InventariosNET"}, Messages(Sub() Call dal.ExecuteSurteRequisicion(req.Id)))
        Finally
            DataAccess.SqlHelper.ExecuteNonQuery(String.Format(libro, "A"), [GLOBAL].CONFIG.SystemConnectionString)
        End Try
        Assert.StartsWith("El proceso no puede ejecutarse", Assert.Single(Messages(Sub() Call dal.ExecuteSurteRequisicion(req.Id))))
        Dim after As CLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralBAL().GetEntityObject(req.Id)
        Assert.Equal({"PS", "0"}, {after.Estatus, CStr(after.DoctoRC)})

        Dim filled As CLS_DocumentoGeneralInfo = Requisicion(articulo, 10)
        Messages(Sub() Call dal.ExecuteSurteRequisicion(filled.Id))
        Assert.Equal({"La requisición NO se puede surtir, porque ya ha sido surtido previamente."}, Messages(Sub() Call dal.ExecuteSurteRequisicion(filled.Id)))
    End Sub

    ''' <summary>
    ''' The installation registers the reports that the menu's report options open;
    ''' registering them again recreates their procedures and rewrites each report (SQL, folio
    ''' question with its help, design attached) but one marked to be kept; the procedures give the
    ''' document and the purchase orders of a period (final date first).
    ''' </summary>
    <Fact>
    Public Sub ReportsAreRegisteredAndTheirProceduresRun()
        Dim rptBal As New CLS_ReportBAL
        Dim ids As Integer() = {CLS_BasicReportDAL.rptReqEspeciales, CLS_BasicReportDAL.rptFormatoRC, CLS_BasicReportDAL.rptFormatoOC, CLS_BasicReportDAL.rptOCXFecha}.Select(Function(n) rptBal.GetId(n)).ToArray()
        Assert.DoesNotContain(0, ids)
        Assert.Equal(ids, DataAccess.SqlHelper.ExecuteDatatable("SELECT TargetId FROM dbMenu WHERE Kind = 'REPORTE' AND ProgramCode = 'ComprasNET' ORDER BY Id",
                                                                [GLOBAL].CONFIG.EstuderConnectionString).Select().Select(Function(r) CInt(r("TargetId"))).ToArray())
        Dim kept As CLS_ReportInfo = rptBal.GetReport(CLS_BasicReportDAL.rptConfigGeneral)
        kept.SQLStatement = "EXEC SP_COM_ConfigGeneral -- propio"
        kept.ActualizarPorChk = False
        rptBal.Save(kept, Nothing)
        Call New CLS_BasicReportBAL().CreateBasicReports()
        Assert.Equal(kept.SQLStatement, rptBal.GetReport(CLS_BasicReportDAL.rptConfigGeneral).SQLStatement)
        Dim report As CLS_ReportInfo = rptBal.GetReport(CLS_BasicReportDAL.rptFormatoOC)
        Assert.Equal("EXEC SP_COM_DocumentoGeneralID @NUM_DOC", report.SQLStatement)
        Assert.Equal(New CLS_DocumentoGeneralBAL().GetHelp_DocumentoGeneralRep("2"), Assert.Single(rptBal.GetReportVariables(report.Id)).HelpId)
        Assert.True(rptBal.IsCrystalReport(report.Id))

        Dim oc As CLS_DocumentoGeneralInfo = Documento(2, "N", Linea("D1", 10), Linea("D2", 20))
        Assert.Equal(2, Sql("EXEC SP_COM_DocumentoGeneralID " & oc.Id).Rows.Count)
        Dim inMarch As DataTable = Sql("EXEC SP_COM_OCXFECHA '2024-03-31', '2024-03-01'")
        Assert.Contains(inMarch.Rows.Cast(Of DataRow)(), Function(r) CInt(r("NUM_DOC")) = oc.Id)
        Assert.DoesNotContain(Sql("EXEC SP_COM_OCXFECHA '2024-02-29', '2024-02-01'").Rows.Cast(Of DataRow)(), Function(r) CInt(r("NUM_DOC")) = oc.Id)
        Assert.Equal(2, Sql("EXEC SP_COM_FormatoRC " & oc.Id).Rows.Count)
        Assert.True(Sql("EXEC SP_COM_ReqEspeciales '2024-03-01', '2024-03-31', 'E'").Columns.Contains("Prioridad"))
        Assert.Single(Sql("EXEC SP_COM_ConfigGeneral").Rows)
    End Sub

    ''' <summary>
    ''' Opening the day sets the purchasing date; closing it makes the open documents of the
    ''' day definitive and moves the date on.
    ''' </summary>
    <Fact>
    Public Sub DayOpenAndCloseMoveThePurchasingDate()
        Dim dal As New CLS_BasicReportDAL
        Assert.True(dal.ExecuteAperturaCOM(New Date(2024, 3, 5)))
        Assert.Equal(New Date(2024, 3, 5), New CLS_ConfigGeneralBAL().GetEntityObject("num_doc = 1").fhaSistema.Date)
        Dim oc As CLS_DocumentoGeneralInfo = Documento(2, "N", Linea("E1", 10))
        Assert.True(dal.ExecuteCierreDiaCOM())
        Assert.Equal(New Date(2024, 3, 6), New CLS_ConfigGeneralBAL().GetEntityObject("num_doc = 1").fhaSistema.Date)
        Assert.True(New CLS_DocumentoGeneralBAL().GetEntityObject(oc.Id).Definitiva)
    End Sub

    ''' <summary>
    ''' Runs read on the subset viewer opened on the subset of that code, as the module's menu option opens it.
    ''' </summary>
    Private Shared Function Visor(Of T)(ByVal code As String, ByVal read As Func(Of xEBC560012_old, T)) As T
        Using viewer As New xEBC560012_old(New CLS_SubSet().GetSubSetConfiguration(code).Id) With {.AllowEditLayout = False}
            viewer.Show()
            Application.DoEvents()
            Return read(viewer)
        End Using
    End Function

    Private Shared Function Numeros(ByVal viewer As xEBC560012_old) As Integer()
        Dim view As GridView = Member(Of GridView)(viewer, "SubSetGridView")
        Return Enumerable.Range(0, view.RowCount).Select(Function(h) CInt(view.GetRowCellValue(h, "NUM_DOC"))).ToArray()
    End Function

    ''' <summary>
    ''' Adds through the viewer's Agregar; the book editor it opens is handed to fill (and closed), each
    ''' message box closed. Gives the message boxes' texts.
    ''' </summary>
    Private Shared Function Agregar(ByVal viewer As xEBC560012_old, ByVal fill As Action(Of Form)) As List(Of String)
        Return WithDialogs(Sub() Member(Of BarItem)(viewer, "AddBarButtonItem").PerformClick(),
                           Sub(dialog)
                               If TypeOf dialog Is LORVAVEX.MINETRA.WinForms.eBook.xEBC110014 Then fill(dialog)
                               dialog.Close()
                           End Sub)
    End Function

    ''' <summary>
    ''' The subsets made at installation list the documents of their view's type, the open ones
    ''' (Activos) or those the day close made definitive (Históricos).
    ''' </summary>
    <Fact>
    Public Sub DocumentSubsetsListTheirTypeOpenOrHistoric()
        Dim dal As New CLS_BasicReportDAL
        dal.ExecuteAperturaCOM(New Date(2024, 3, 5))
        Dim cerrada As CLS_DocumentoGeneralInfo = Documento(2, "N")
        dal.ExecuteCierreDiaCOM()
        Dim mios As Integer() = {cerrada.Id, Documento(2, "N").Id, Documento(5, "N").Id}

        Assert.Equal({mios(1)}, Visor("SubSet-ORDEN DE COMPRA-ACTIVOS", Function(v) Numeros(v).Intersect(mios).ToArray()))
        Assert.Equal({cerrada.Id}, Visor("SubSet-ORDEN DE COMPRA-HISTORICOS", Function(v) Numeros(v).Intersect(mios).ToArray()))
        Assert.Equal({mios(2)}, Visor("SubSet-REQUISICION DE COMPRA-ACTIVOS", Function(v) Numeros(v).Intersect(mios).ToArray()))
    End Sub

    ''' <summary>
    ''' Adding through a subset opens the book editor on the subset's view: a purchase order
    ''' starts with its document type, the article's currency is hidden and an article without its
    ''' mandatory fields is not saved.
    ''' </summary>
    <Fact>
    Public Sub AddingThroughASubsetFollowsItsViewsRules()
        Dim tipo As String = Nothing
        Visor("SubSet-ORDEN DE COMPRA-ACTIVOS", Function(v) Agregar(v, Sub(editor) tipo = editor.Controls.Find("TipodeDocumento", True).Single().Text))
        Assert.Equal("2", tipo)

        Dim moneda As Integer = -1
        Dim texts As List(Of String) = Visor("SubSet-ARTICULOS", Function(v) Agregar(v, Sub(editor)
                                                                                           moneda = editor.Controls.Find("IdMoneda", True).Length
                                                                                           editor.Controls.Find("Clave", True).Single().Text = "ART" & Tag
                                                                                           Member(Of BarItem)(editor, "SaveBarButtonItem").PerformClick()
                                                                                       End Sub))
        Assert.Equal(0, moneda)
        Assert.Matches("^El campo \[.+\] es obligatorio\.$", Assert.Single(texts))
        Assert.Empty(Sql(String.Format("SELECT NUM_DOC FROM eProduct WHERE Clave = 'ART{0}'", Tag)).Rows)
    End Sub

End Class
