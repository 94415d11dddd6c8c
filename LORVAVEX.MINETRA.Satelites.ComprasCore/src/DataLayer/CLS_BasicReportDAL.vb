Namespace DataLayer

''' <summary>
''' Purchasing operations and report registration. It generates purchase orders and fill documents
''' from requisitions, recreates stored procedures from resource scripts, registers their reports
''' and designs, and runs the daily opening and closing procedures.
''' </summary>
Public Class CLS_BasicReportDAL

#Region "Declaraciones.-"

    'Vista que se utilizad apra la generación de documentos en PDF
    Public Const spDocumentoGeneralCOM_ID As String = "SP_COM_DocumentoGeneralID"
    ''' <summary>
    ''' Each stored procedure name pairs with a report name below. The procedures are dropped and
    ''' recreated from resource scripts each time their report is registered.
    ''' </summary>
    Public Const spConfigGeneral As String = "SP_COM_ConfigGeneral"
    Public Const spGeneraCierreDia As String = "SP_COM_GeneraCierreDia"
    Public Const spGeneraAperturaDia As String = "SP_COM_GeneraAperturaDia"
    Public Const spReqEspeciales As String = "SP_COM_ReqEspeciales"
    Public Const spFormatoRC As String = "SP_COM_FormatoRC"
    Public Const spFormatoOC As String = "SP_COM_FormatoOC"
    Public Const spOCXFecha As String = "SP_COM_OCXFECHA"

    'Reports.-
    Public Const rptDocumentoGeneralCOM_ID As String = "COM_DocumentoGeneralID"
    Public Const rptConfigGeneral As String = "COM_ConfiguracionGeneral"
    Public Const rptGeneraCierreDia As String = "COM_GeneraCierreDia"
    Public Const rptGeneraAperturaDia As String = "COM_GeneraAperturaDia"
    Public Const rptReqEspec As String = "COM_GeneraAperturaDia"
    Public Const rptReqEspeciales As String = "COM_ReqEspeciales"
    Public Const rptFormatoRC As String = "COM_FormatoRC"
    Public Const rptFormatoOC As String = "COM_FormatoOC"
    Public Const rptOCXFecha As String = "COM_OCXFECHA"


    ''' <summary>
    ''' Timeout passed to every script and procedure execution in this class.
    ''' </summary>
    Private Const _Timeout As Integer = 300

#End Region


    ''' <summary>
    ''' Turns the pending lines of a purchase requisition into purchase orders, one per supplier
    ''' folio. Each supplier's lines go to its open order when one exists. Results and errors are
    ''' reported only through message boxes.
    ''' </summary>
    Function ExecuteAutorizaOrdenCompra(ByVal Num_Doc As Integer)
        Try

            'Cargamos objetos para OrdendeCompra
            Dim ConfigBal As New BusinessLayer.CLS_ConfigGeneralBAL
            Dim ConfigInfo As New EntityObjects.CLS_ConfigGeneralInfo
            Dim DocBAL As New BusinessLayer.CLS_DocumentoGeneralBAL
            Dim DocInfo As New EntityObjects.CLS_DocumentoGeneralInfo
            Dim DocInfo_OC As New EntityObjects.CLS_DocumentoGeneralInfo

            'Proveedores
            Dim ProveedorInfo As New InventCore.EntityObjects.CLS_SupplierInfo
            Dim ProveedorBAL As New InventCore.BusinessLayer.CLS_SupplierBAL
            Dim ListProveedoresClave As New List(Of String)

            'Carga Parametros Generales de Compras
            ConfigInfo = ConfigBal.GetEntityObject("num_doc = 1")
            DocInfo = DocBAL.GetEntityObject(Num_Doc)

            ' When the configuration row or the document is not found, nothing is done and no
            ' message is shown.
            If ConfigInfo IsNot Nothing AndAlso DocInfo IsNot Nothing Then
                ' Only the purchase requisition type, ID_RC in the purchasing configuration, is
                ' accepted. Within it, only status N is processed.
                If ConfigInfo.ID_RC = DocInfo.TipodeDocumento.ToString Then
                    'Solo se ejecuta si el documento esta "N"
                    If DocInfo.Estatus = "N" Then
                        'Obtiene los articulos que se van a autorizar
                        Dim counter As Integer = 0
                        For Each articulo In DocInfo.Detalle

                            ' Only lines with an authorized purchase quantity that are not yet
                            ' authorized become order lines. The quantity copied is CantAutCompra,
                            ' not the requested quantity.
                            If articulo.CantAutCompra > 0 And Not articulo.Autorizado Then
                                'Separa los articulos por proveedor
                                Dim ArticuloInfo As New EntityObjects.CLS_DocumentoGeneralDETInfo
                                ArticuloInfo.Cantidad = articulo.CantAutCompra
                                ArticuloInfo.Codigo = articulo.Codigo
                                ArticuloInfo.Descripcion = articulo.Descripcion
                                ArticuloInfo.PrecioUnitario = articulo.PrecioUnitario
                                ArticuloInfo.PorcIEPS = articulo.PorcIEPS
                                ArticuloInfo.PorcIVA = articulo.PorcIVA
                                ' Example: price 50 and quantity 4 give SubTotal 200. PorcIVA 16
                                ' gives ValorIVA 32, and PorcIEPS 8 gives ValorIEPS 16.
                                ArticuloInfo.SubTotal = ArticuloInfo.PrecioUnitario * ArticuloInfo.Cantidad
                                ArticuloInfo.ValorIEPS = ArticuloInfo.SubTotal * (ArticuloInfo.PorcIEPS / 100)
                                ArticuloInfo.ValorIVA = ArticuloInfo.SubTotal * (ArticuloInfo.PorcIVA / 100)
                                ArticuloInfo.FolioProveedor = articulo.FolioProveedor
                                ArticuloInfo.DocReqCompra = DocInfo.Id
                                ArticuloInfo.Notas = articulo.Notas

                                'Registrando la clave del proveedor
                                Dim ExisteCveProveedor As Boolean = False
                                ' Supplier keys are kept as strings because lines are matched to
                                ' them further on by FolioProveedor.ToString.
                                ExisteCveProveedor = ListProveedoresClave.Contains(ArticuloInfo.FolioProveedor.ToString)
                                If ExisteCveProveedor = False Then
                                    ' A folio of 0 or less is never added as a key, so no order is
                                    ' created for it.
                                    If ArticuloInfo.FolioProveedor > 0 Then
                                        ListProveedoresClave.Add(ArticuloInfo.FolioProveedor.ToString)
                                    End If
                                End If

                                ' A line without a supplier folio above 0 gets no order line and
                                ' is not marked authorized, so it stays pending for a later run.
                                If ArticuloInfo.FolioProveedor > 0 Then
                                    'Si es diferente de 0 y de nulo, se puede agregar el articulo
                                    DocInfo_OC.Detalle.Add(ArticuloInfo)
                                    ' counter advances for every line, skipped or not, so
                                    ' DocInfo.Detalle(counter) is the line of the current
                                    ' iteration. The flag set here is what the Autorizado check
                                    ' above reads on a later run.
                                    DocInfo.Detalle(counter).Autorizado = True
                                End If
                            End If
                            counter += 1
                        Next

                        'Bucle de Claves Proveedores
                        Dim Listdoctosoc As New List(Of Integer)
                        Dim Listoc As New List(Of String)
                        For Each Proveedor In ListProveedoresClave
                            Dim NewDocOC As New EntityObjects.CLS_DocumentoGeneralInfo
                            NewDocOC.Detalle.Clear()
                            Dim DocOC As New EntityObjects.CLS_DocumentoGeneralInfo
                            ProveedorInfo = ProveedorBAL.GetSupplier(CInt(Proveedor))

                            'Preguntando por el documento de Orden de compra en Estatus "N" del Proveedor
                            If ProveedorInfo IsNot Nothing Then DocOC = DocBAL.GetEntityObject(String.Format("{0}='{1}' and {2}='{3}' and {4}={5} and {6}={7}", "ClaveProveedor", Replace(ProveedorInfo.RFC, "'", "''"), "Estatus", "N", "TipodeDocumento", ConfigInfo.ID_OC.ToString, "Definitiva", "0"))
                            ' An open order for the same supplier RFC is reused, meaning status N,
                            ' Definitiva 0 and type ID_OC. The new lines are appended to it
                            ' instead of starting a second order for that supplier. A folio with
                            ' no supplier record is not looked up and starts an order of its own.
                            If DocOC.Id > 0 Then
                                'Si ya existia uno en "N"
                                NewDocOC = DocOC
                            End If

                            'Recorriendo partidas que sean del Proveedor
                            Dim SubTotalDoc As Double = 0
                            Dim ValorIVADoc As Double = 0
                            Dim ValorIEPSDoc As Double = 0
                            Dim TotalDoc As Double = 0
                            Dim GranTotal As Double = 0
                            Dim counterItemsNoAutorizados As Integer = 0
                            Dim idDocOC As Integer = 0

                            For Each articulo In DocInfo_OC.Detalle
                                If articulo.FolioProveedor.ToString = Proveedor Then
                                    NewDocOC.Detalle.Add(articulo)
                                End If
                            Next

                            ' Totals run over the whole detail. For a reused order they include
                            ' its earlier lines as well as the ones just appended.
                            For Each articulo In NewDocOC.Detalle
                                SubTotalDoc += articulo.SubTotal
                                ValorIVADoc += articulo.ValorIVA
                                ValorIEPSDoc += articulo.ValorIEPS
                            Next

                            ' With the example line alone, 200 + 32 + 16 = 248.
                            TotalDoc = SubTotalDoc + ValorIVADoc + ValorIEPSDoc

                            GranTotal = TotalDoc 'Se guarda el total

                            NewDocOC.TotalSubTotal = SubTotalDoc
                            NewDocOC.TotalIVA = ValorIVADoc
                            NewDocOC.IEPS = ValorIEPSDoc
                            NewDocOC.TotalGeneral = TotalDoc
                            NewDocOC.GranTotal = GranTotal

                            ' Header fields are filled only for a new order. A reused order keeps
                            ' its own header, including the DoctoOrigen of the requisition that
                            ' first created it.
                            If NewDocOC.Id = 0 Then
                                'Descargando al documento de Orden de Compra

                                If ProveedorInfo IsNot Nothing Then
                                    NewDocOC.ClaveProveedor = ProveedorInfo.RFC
                                    NewDocOC.NombreProveedor = ProveedorInfo.RazonSocial
                                End If
                                NewDocOC.TipodeDocumento = ConfigInfo.ID_OC.ToString
                                NewDocOC.Estatus = "N"
                                NewDocOC.Descuento = 0
                                NewDocOC.FechaDocumento = ConfigInfo.fhaSistema
                                NewDocOC.Observaciones1 = DocInfo.Observaciones1
                                NewDocOC.Observaciones2 = DocInfo.Observaciones2
                                NewDocOC.Uso = DocInfo.Uso
                                NewDocOC.Prioridad = DocInfo.Prioridad
                                NewDocOC.RetFlete = 0
                                NewDocOC.RetISR = 0
                                NewDocOC.RetISRxArren = 0
                                NewDocOC.RetIVA = 0
                                NewDocOC.RetIVAxArren = 0
                                NewDocOC.TipodeIVA = "2"
                                NewDocOC.TipoDescuento = "0"
                                NewDocOC.TotalDescuentos = 0
                                NewDocOC.TiempoEntrega = DocInfo.TiempoEntrega
                                NewDocOC.FechaEntrega = DocInfo.FechaEntrega
                                NewDocOC.DoctoOrigen = DocInfo.Id
                                NewDocOC.CondicionesPago = DocInfo.CondicionesPago
                                NewDocOC.NumReqCompra = "0"
                                NewDocOC.NumRequisicion = "0"
                                NewDocOC.REF1 = 0
                                NewDocOC.REF2 = 0
                            End If

                            'Se manda a generar el documento
                            idDocOC = DocBAL.Save(NewDocOC)
                            Listdoctosoc.Add(idDocOC)

                            'Obtenera ek id del documento que se acaba de generar
                            Dim DocOCNuevo As New EntityObjects.CLS_DocumentoGeneralInfo
                            Dim DocBALNuevo As New BusinessLayer.CLS_DocumentoGeneralBAL

                            'Se consulta para obtener el numero de documento.-
                            DocOCNuevo = DocBALNuevo.GetEntityObject(idDocOC)
                            If DocOCNuevo.Id > 0 Then
                                Listoc.Add(DocOCNuevo.OrdendeCompra)
                            Else
                                Listoc.Add("0")
                            End If

                        Next

                        'Mensaje de resultado.-
                        If Listdoctosoc.Count > 0 Then
                            'Cambiando estatus de la Requisicion de compra a Ac 
                            Dim ExisteItemsAcalAutorizar As Boolean = True

                            For Each articulo In DocInfo.Detalle
                                If Not articulo.Autorizado Then
                                    ExisteItemsAcalAutorizar = False
                                    Exit For 'Sale del Loop
                                End If
                            Next

                            ' Status AC is set only when every line is authorized. A line with
                            ' CantAutCompra of 0, or with supplier folio 0, keeps the requisition
                            ' in N.
                            If ExisteItemsAcalAutorizar = True Then
                                DocInfo.Estatus = "AC"
                            End If
                            ' The requisition is saved even when it stays in status N. That way
                            ' the Autorizado flags persist, and the same lines are not put on a
                            ' second order when the method runs again.
                            DocBAL.Save(DocInfo)

                            If Listdoctosoc.Count = 1 Then
                                MsgBox("Se ha generado correctamente la Orden de Compra: " & Listoc(0).ToString & " (Folio: " & Listdoctosoc(0).ToString & ")")
                            Else
                                ' Only the first and last orders are named. Suppliers are ordered
                                ' by where they first appear among the requisition lines.
                                MsgBox("Se han generado correctamente las Ordenes de Compra:" & vbNewLine &
                                    "De " & Listoc(0).ToString & " (Folio: " & Listdoctosoc(0).ToString & ") Hasta " & Listoc(Listdoctosoc.Count - 1).ToString & " (Folio: " & Listdoctosoc(Listdoctosoc.Count - 1).ToString & ")")
                            End If
                        Else
                            MsgBox("No se generó ningún documento de Orden de Compra")
                        End If

                    Else
                        MsgBox("La requisición de compra ya ha sido autorizado previamente")
                    End If
                Else
                    MsgBox("Este tipo de Documento no es Requisicón de Compra")
                End If
            End If


        Catch ex As Exception
            ' Errors are shown to the user and not rethrown. The function returns no value on any
            ' path.
            MsgBox("Error en ExecuteAutorizaOrdenCompra" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Fills a requisition of type ID_REQ in status PS. Each line is split by its quantities into
    ''' three parts: a stock issue document in the inventory module (CantSalidas), a purchase
    ''' requisition (CantReqCompra) and a warehouse requisition (CantReqAlmacen). The original is
    ''' then marked SP or ST and linked to them.
    ''' </summary>
    Function ExecuteSurteRequisicion(ByVal Num_Doc As Integer)
        Try
            Dim SQL As String = "", sqlPA As String = ""
            Dim dt As New DataTable, dtPA As New DataTable
            Dim exisTeoRMoneda As Double = 0, exisTeoCMoneda As Double = 0, minimoMoneda As Double = 0,
                maximoMoneda As Double = 0, impuestoMoneda As Double = 0, IEPSMoneda As Double = 0,
                importeTotalPA As Double = 0, ValorIVA As Double = 0, ValorIEPS As Double = 0,
                total As Double = 0, GranTotal As Double = 0
            Dim existeInfoPD As Integer = 0 'Existe Información PRoductoNET. 0= no existe, 1 = si existe

            'Teoria: Este método sirve tanto para requisiciones generadas desde PRoductoNET como para las generadas de manera manual
            'en el mismo Compras
            '6.7.2.- Continuando con la pantalla de Autorización de Compras. Se deben ejecutar dos tipos de ventas para utilizar 
            'esta funcionalidad, una en “modo consulta” y otra en “modo edición”.  En ambos tipos de ventana, se utiliza la misma
            'acción tanto para el botón “Surtir Requisición” y la opción de Surtir Requisición del menú contextual.  Si el usuario
            'confirma ejecutar esta funcionalidad sobre la Requisición de compra, el sistema valida que no exista estatus SP (Surtido
            'parcial) o ST (Surtido total), en caso de que estatus = ii(Iniciral) , PC (Pendiente de Compra), AC (Autorizado), se 
            'desarrolla la siguiente logica:
            '1.	Creación de Documento de salida hacía el departamento
            '    a.	En el Docto de Salida va el total las partidas solicitadas en la requisición
            '    b.	Se extraen todas las partidas de la requisición, cuya cantidad sea inferior a la existencia
            '        i.	Si la cantidad en partida es superior a la existencia , se genera la partida con cantidad en
            '            existencia – cantidad requerida
            '2.	Se ejecuta la creación de documento de surtimiento – Requisición de Compra
            '    a.	Se extrae todas las partidas de la requisición, cuya cantidad requerida sea superior a la existencia
            '        i.	Si la cantidad en partida es superior a la existencia, , se genera la partida con cantidad requerida
            '            – cantidad en existencia
            '3.	Se crea Requisición de Almacén de Salida de Compras.  Este documento se crea en todos los casos y contendrá
            'a todas las partidas de la Requisición de Compra que tienen cantidad en existencia.
            '4.	Cuando el documento de Requisición a Almacén ejecuta la funcionalidad de “Surtir Requisición”

            '4.- Validamos si se trata de un proyecto que sí cuenta con PRoductoNET para lo cual debe recuperarse el Tab_Config_General del prodcto existente.


            Dim ConfigBal As New BusinessLayer.CLS_ConfigGeneralBAL
            Dim ConfigInfo As New EntityObjects.CLS_ConfigGeneralInfo
            Dim ConfigINVBAL As New InventCore.BusinessLayer.CLS_ConfigGeneralBAL
            Dim ConfigINVInfo As InventCore.EntityObjects.CLS_ConfigGeneralInfo = Nothing

            Dim mensajeInfo As String = ""
            Dim numDocInventarios As Integer = 0
            Dim numDocCompras As Integer = 0
            Dim numDocAlmacen As Integer = 0

            Dim DocBAL As New BusinessLayer.CLS_DocumentoGeneralBAL
            Dim DocINVBAL As New InventCore.BusinessLayer.CLS_DocumentoGeneralBAL
            Dim docInfo As New EntityObjects.CLS_DocumentoGeneralInfo
            Dim docInfoINV As New InventCore.EntityObjects.CLS_DocumentoGeneralInfo

            'Dos documentos nuevos para extraer partidas de requisiciones
            Dim DocReqAlmacen As New EntityObjects.CLS_DocumentoGeneralInfo 'ENcontrar las partidas donde su cantidad sea menor a la existencia.-
            Dim DocReqCompras As New EntityObjects.CLS_DocumentoGeneralInfo    'Encontrar las partidas con cantidad mayor a la existencia

            'Carga Parametros Generales de PRoductoNET

            'Hacemos la comparación de Existencias, para lo que debemos abrir la Tabla de Maestra de existencia de Proyecto.
            If LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("INV_Config_General") <> "" _
                AndAlso LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("INV_Config_General") <> String.Empty Then
                ConfigINVInfo = ConfigINVBAL.GetEntityObject("num_doc = 1")
            End If

            ConfigInfo = ConfigBal.GetEntityObject("num_doc = 1")
            docInfo = DocBAL.GetEntityObject(Num_Doc)

            If ConfigInfo IsNot Nothing AndAlso ConfigINVInfo IsNot Nothing AndAlso docInfo IsNot Nothing Then
                ' The document type is compared as text against ID_REQ from the purchasing
                ' configuration.
                If ConfigInfo.ID_REQ = docInfo.TipodeDocumento.ToString Then
                    'Solo se ejecuta si el documento esta "PS"
                    If docInfo.Estatus = "PS" Then
                        'si es proyecto con producto.Net
                        For Each articulo As EntityObjects.CLS_DocumentoGeneralDETInfo In docInfo.Detalle
                            ' This query is the same for every line. It finds the header table of
                            ' the active eProduct block. If no such block exists, Rows(0) throws
                            ' and the catch shows the error.
                            SQL = "select m.tab_enc from dbmaestra m inner join dbconf_bloq bloq on m.cve_bloq = bloq.cve_bloq where bloq.des_bloq = 'eProduct' and bloq.estatus = 'A' and bloq.fol_init > 0;"
                            dtPA = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(SQL, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                            ' The table name comes from the query above and is concatenated as is.
                            ' The item code has its single quotes doubled to stay inside the
                            ' literal.
                            SQL = String.Format("select * from " & dtPA.Rows(0).Item("TAB_ENC").ToString().Trim & " where num_doc > 0 and CLAVE = '{0}';", Replace(articulo.Codigo, "'", "''"))
                            dt = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(SQL, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

                            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                                If Not IsDBNull(dt.Rows(0).Item("exis_teoru")) Then
                                    exisTeoRMoneda = dt.Rows(0).Item("exis_teoru").ToString
                                Else
                                    exisTeoRMoneda = 0
                                End If

                                If Not IsDBNull(dt.Rows(0).Item("exis_teorc")) Then
                                    exisTeoCMoneda = dt.Rows(0).Item("exis_teorc").ToString
                                Else
                                    exisTeoCMoneda = 0
                                End If
                                If Not IsDBNull(dt.Rows(0).Item("CantidadMinima")) Then
                                    minimoMoneda = dt.Rows(0).Item("CantidadMinima").ToString
                                Else
                                    minimoMoneda = 0
                                End If
                                If Not IsDBNull(dt.Rows(0).Item("CantidadMaxima")) Then
                                    maximoMoneda = dt.Rows(0).Item("CantidadMaxima").ToString
                                Else
                                    maximoMoneda = 0
                                End If
                                If Not IsDBNull(dt.Rows(0).Item("Impuesto")) Then
                                    impuestoMoneda = dt.Rows(0).Item("Impuesto").ToString
                                Else
                                    impuestoMoneda = 0
                                End If
                                If Not IsDBNull(dt.Rows(0).Item("IEPS")) Then
                                    IEPSMoneda = dt.Rows(0).Item("IEPS").ToString
                                Else
                                    IEPSMoneda = 0
                                End If

                            End If

                            ' VB parses each term as (a = b) = False, so the test is true when
                            ' master stock, minimum or maximum differs from the value stored on
                            ' the line. For example, master stock 12 against a line stored with 10
                            ' stops the whole process.
                            If exisTeoRMoneda = articulo.Existencia = False Or minimoMoneda = articulo.Minimo = False Or maximoMoneda = articulo.Maximo = False Then

                                MsgBox("El proceso no puede ejecutarse, ya que los articulos que se encuentran en este documento han tenido movimientos, favor de revisar los artículos del documento y editarlo en caso de ser necesario.")
                                ' Returning here leaves nothing saved, because every document in
                                ' this method is saved only after the loop over all lines has
                                ' ended.
                                Return Nothing
                            End If

                            'Solo se debe traer la cantidad excedente en inventarios.
                            If articulo.CantSalidas > 0 Then
                                Dim ArticuloInfo As New InventCore.EntityObjects.CLS_DocumentoGeneralDETInfo
                                ArticuloInfo.Cantidad = articulo.CantSalidas
                                ArticuloInfo.Codigo = articulo.Codigo
                                ArticuloInfo.Descripcion = articulo.Descripcion
                                ' Unit price is stock value over stock quantity: exis_teorc 1500
                                ' and Existencia 10 give 150. This is Double division, so an
                                ' Existencia of 0 yields Infinity or NaN instead of raising an
                                ' error.
                                ArticuloInfo.PrecioUnitario = exisTeoCMoneda / articulo.Existencia
                                ' IEPS and Impuesto from the master row are used as percentages,
                                ' the same way as on purchase order lines.
                                ArticuloInfo.PorcIEPS = IEPSMoneda
                                ArticuloInfo.PorcIVA = impuestoMoneda
                                ArticuloInfo.SubTotal = ArticuloInfo.PrecioUnitario * ArticuloInfo.Cantidad
                                ArticuloInfo.ValorIEPS = ArticuloInfo.SubTotal * (ArticuloInfo.PorcIEPS / 100)
                                ArticuloInfo.ValorIVA = ArticuloInfo.SubTotal * (ArticuloInfo.PorcIVA / 100)

                                docInfoINV.Detalle.Add(ArticuloInfo)
                                importeTotalPA += ArticuloInfo.SubTotal
                                ValorIVA += ArticuloInfo.ValorIVA
                                ValorIEPS += ArticuloInfo.ValorIEPS
                            End If

                            'Validamos extracción de partidas para PC
                            If articulo.CantReqCompra > 0 Then
                                'DocReqCompras
                                Dim ArticuloInfo As New EntityObjects.CLS_DocumentoGeneralDETInfo
                                ArticuloInfo.Cantidad = articulo.CantReqCompra
                                ArticuloInfo.Notas = articulo.Notas
                                ArticuloInfo.Codigo = articulo.Codigo
                                ArticuloInfo.Descripcion = articulo.Descripcion
                                DocReqCompras.Detalle.Add(ArticuloInfo)
                            End If

                            'Validamos extracción de partidas para Almacén
                            If articulo.CantReqAlmacen > 0 Then
                                'DocReqAlmacen
                                Dim ArticuloInfo As New EntityObjects.CLS_DocumentoGeneralDETInfo
                                ArticuloInfo.Cantidad = articulo.CantReqAlmacen
                                ArticuloInfo.Codigo = articulo.Codigo
                                ArticuloInfo.Descripcion = articulo.Descripcion
                                ArticuloInfo.Notas = articulo.Notas
                                DocReqAlmacen.Detalle.Add(ArticuloInfo)
                            End If

                        Next

                        'Grabamos / registramos  el documento de salida a departamento
                        If docInfoINV.Detalle.Count > 0 Then

                            ' total starts at 0 and is set only here. It equals subtotal plus IVA
                            ' plus IEPS of the issue lines.
                            total = total + importeTotalPA + ValorIVA + ValorIEPS

                            GranTotal = total

                            ' The issue document uses the inventory module's ID_SC type and system
                            ' date. It is saved through the inventory layer, not the purchasing
                            ' one.
                            docInfoINV.TipodeDocumento = ConfigINVInfo.ID_SC.ToString
                            docInfoINV.Estatus = "A"

                            docInfoINV.ClaveDepartamen = docInfo.ClaveDepartamen
                            docInfoINV.NombreDepartame = docInfo.NombreDepartame
                            docInfoINV.Descuento = 0
                            docInfoINV.TotalSubTotal = importeTotalPA
                            docInfoINV.TotalImpuestos = ValorIVA
                            docInfoINV.IEPS = ValorIEPS
                            docInfoINV.TotalGeneral = total 'Total de todo
                            docInfoINV.GranTotal = GranTotal
                            docInfoINV.FechaDocumento = ConfigINVInfo.fhaSistema
                            docInfoINV.Observaciones1 = docInfo.Observaciones1
                            docInfoINV.RetFlete = 0
                            docInfoINV.RetISR = 0
                            docInfoINV.RetISRxArren = 0
                            docInfoINV.RetIVA = 0
                            docInfoINV.RetIVAxArren = 0
                            docInfoINV.TipodeIVA = "2"
                            docInfoINV.TipoDescuento = "0"
                            docInfoINV.TotalDescuentos = 0

                            numDocInventarios = DocINVBAL.Save(docInfoINV)


                            If numDocInventarios > 0 Then mensajeInfo += "Se generó correctamente Docto de Salida a Depto. Folio: " & numDocInventarios.ToString & vbCrLf
                        End If


                        'Grabamos / registramos  el documento DocReqCompras
                        If DocReqCompras.Detalle.Count > 0 Then
                            'Modificando info de Docto de Compras
                            DocReqCompras.ClaveDepartamen = docInfo.ClaveDepartamen
                            DocReqCompras.NombreDepartame = docInfo.NombreDepartame
                            DocReqCompras.Estatus = "N"
                            DocReqCompras.Observaciones1 = docInfo.Observaciones1
                            DocReqCompras.TiempoEntrega = docInfo.TiempoEntrega
                            ' Created as a purchase requisition (ID_RC) in status N, the only type
                            ' and status that ExecuteAutorizaOrdenCompra turns into purchase
                            ' orders.
                            DocReqCompras.TipodeDocumento = ConfigInfo.ID_RC.ToString
                            DocReqCompras.FechaDocumento = ConfigInfo.fhaSistema
                            DocReqCompras.FechaEntrega = docInfo.FechaEntrega
                            DocReqCompras.DoctoOrigen = docInfo.Id

                            'Datos generales
                            DocReqCompras.Prioridad = docInfo.Prioridad
                            DocReqCompras.Observaciones2 = docInfo.Observaciones2
                            DocReqCompras.Uso = docInfo.Uso
                            DocReqCompras.CondicionesPago = docInfo.CondicionesPago

                            'Montos
                            DocReqCompras.TipodeIVA = "2"
                            DocReqCompras.TipoDescuento = "0"
                            DocReqCompras.TotalDescuentos = 0
                            DocReqCompras.REF1 = 0
                            DocReqCompras.REF2 = 0
                            DocReqCompras.TotalGeneral = 0
                            DocReqCompras.Descuento = 0
                            DocReqCompras.RetFlete = 0
                            DocReqCompras.RetISR = 0
                            DocReqCompras.RetIVA = 0
                            DocReqCompras.RetISRxArren = 0
                            DocReqCompras.RetIVAxArren = 0
                            DocReqCompras.TotalIVA = 0
                            DocReqCompras.TotalSubTotal = 0
                            DocReqCompras.IEPS = 0
                            DocReqCompras.PorcTotalIVA = 0

                            'Datos para tip= 42
                            DocReqCompras.OrdendeCompra = "0"
                            DocReqCompras.NumRequisicion = "0"
                            DocReqCompras.Documento = "0"
                            DocReqCompras.Descuento = 0

                            'Guardando el documento
                            numDocCompras = DocBAL.Save(DocReqCompras)
                            If numDocCompras > 0 Then
                                mensajeInfo += "Se generó correctamente Requisición para Compra. Folio: " & numDocCompras.ToString & vbCrLf
                            End If
                        End If


                        'Grabamos / registramos  el documento DocReqAlmacen
                        If DocReqAlmacen.Detalle.Count > 0 Then
                            'Modificando info
                            DocReqAlmacen.ClaveDepartamen = docInfo.ClaveDepartamen
                            DocReqAlmacen.NombreDepartame = docInfo.NombreDepartame

                            DocReqAlmacen.FechaDocumento = ConfigInfo.fhaSistema
                            DocReqAlmacen.FechaEntrega = docInfo.FechaEntrega

                            DocReqAlmacen.Observaciones1 = docInfo.Observaciones1
                            ' Created as a requisition (ID_REQ) in status PS, which is what this
                            ' same method requires, so the warehouse requisition can be filled
                            ' later.
                            DocReqAlmacen.Estatus = "PS"
                            DocReqAlmacen.DoctoOrigen = docInfo.Id
                            DocReqAlmacen.TipodeDocumento = ConfigInfo.ID_REQ.ToString

                            'Datos generales
                            DocReqAlmacen.Prioridad = docInfo.Prioridad
                            DocReqAlmacen.Observaciones2 = docInfo.Observaciones2
                            DocReqAlmacen.Uso = docInfo.Uso
                            DocReqAlmacen.CondicionesPago = docInfo.CondicionesPago
                            DocReqAlmacen.TiempoEntrega = docInfo.TiempoEntrega

                            'Montos
                            DocReqAlmacen.TipodeIVA = "2"
                            DocReqAlmacen.TipoDescuento = "0"
                            DocReqAlmacen.TotalDescuentos = 0
                            DocReqAlmacen.REF1 = 0
                            DocReqAlmacen.REF2 = 0
                            DocReqAlmacen.TotalGeneral = 0
                            DocReqAlmacen.Descuento = 0
                            DocReqAlmacen.RetFlete = 0
                            DocReqAlmacen.RetISR = 0
                            DocReqAlmacen.RetIVA = 0
                            DocReqAlmacen.RetISRxArren = 0
                            DocReqAlmacen.RetIVAxArren = 0
                            DocReqAlmacen.TotalIVA = 0
                            DocReqAlmacen.TotalSubTotal = 0
                            DocReqAlmacen.IEPS = 0
                            DocReqAlmacen.PorcTotalIVA = 0

                            'Datos para tip= 42
                            DocReqAlmacen.OrdendeCompra = "0"
                            DocReqAlmacen.NumReqCompra = "0"
                            DocReqAlmacen.Documento = "0"
                            DocReqAlmacen.Descuento = 0

                            'Guardando el documento
                            numDocAlmacen = DocBAL.Save(DocReqAlmacen)
                            If numDocAlmacen > 0 Then mensajeInfo += "Se generó correctamente Requisición a Almacen. Folio " & numDocAlmacen.ToString & vbCrLf
                        End If

                        'Si se generó mensaje, significa que se generó algún documento
                        If mensajeInfo <> "" Then
                            ' A document that was not created is recorded here as 0.
                            docInfo.DoctoSD = numDocInventarios
                            docInfo.DoctoRC = numDocCompras
                            docInfo.DoctoRA = numDocAlmacen
                            docInfo.Estatus = "SP"

                            ' Warehouse requisition created gives SP. Otherwise an issue document
                            ' gives ST. A purchase requisition on its own keeps the SP set just
                            ' above.
                            If numDocAlmacen > 0 Then
                                docInfo.Estatus = "SP" 'Surtido parcial
                            Else
                                If numDocInventarios > 0 Then
                                    docInfo.Estatus = "ST"
                                End If
                            End If
                            ' After this save the status is no longer PS, so running the method
                            ' again on this document shows the already-filled message.
                            DocBAL.Save(docInfo)
                            MsgBox(mensajeInfo)
                        Else
                            MsgBox("No se generó ningún documento")
                        End If

                    Else
                        MsgBox("La requisición NO se puede surtir, porque ya ha sido surtido previamente.")
                    End If
                Else
                    MsgBox("Este tipo de Documento no se puede Surtir")
                End If

            Else
                MsgBox("Este proyecto no tiene InventariosNET")
            End If

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown.
            MsgBox("Error en REportBasicDAL.ExecuteSurteRequisicion : " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Recreates the closing procedure and registers the report that runs it. Returns the report
    ''' Id, or 0 when the report is new and ActualizarPorChk is not set.
    ''' </summary>
    Function GeneraCierreDiaCOM() As Integer
        Dim Clave As Integer = 0
        Dim Name As String = rptGeneraCierreDia
        Dim Desc As String = "Reporte Genera Cierre de Día de Compras"
        Dim rpt As New CLS_BasicReportDAL

        'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
        rpt.ExecuteScript_SP_COM_GeneraCierreDia()

        '1.- Elaborar el SQL
        Dim sqlStatement As String = String.Format("EXEC {0} ", spGeneraCierreDia)

        '2.- Revisar si el reporte ya existe
        Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
        Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
        rptInfo = rptBal.GetReport(Name)
        ' When the report is not found, or has an Id of 0 or less, a new definition is built. It
        ' is stored only if saved below.
        If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

        With rptInfo
            .Name = Name
            .Description = Desc
            .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
            .SQLStatement = sqlStatement

            Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)

            'Se debe agregar un documento general/ proforma al tab_enc y detalle para reporte.-

            If rptInfo.ActualizarPorChk Then
                Clave = rptBal.Save(rptInfo, Questions)
            End If

            ' For a report that already exists, its stored Id is returned regardless of what Save
            ' returned.
            If .Id > 0 Then
                Clave = .Id
            Else
                Clave = Clave
            End If
        End With

        Return Clave

    End Function

    ''' <summary>
    ''' Recreates the opening procedure and registers a report with a single date question. Returns
    ''' the report Id, or 0 when nothing is stored.
    ''' </summary>
    Function GeneraAperturaDiaCOM() As Integer
        Dim Clave As Integer = 0
        Dim Name As String = rptGeneraAperturaDia
        Dim Desc As String = "Reporte Genera Apertura de Día de Compras"
        Dim rpt As New CLS_BasicReportDAL

        'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
        rpt.ExecuteScript_SP_COM_GeneraApertura()

        '1.- Elaborar el SQL
        Dim sqlStatement As String = String.Format("EXEC {0} {1} ", spGeneraAperturaDia, "@Fecha")

        '2.- Revisar si el reporte ya existe
        Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
        Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
        rptInfo = rptBal.GetReport(Name)
        If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

        With rptInfo
            .Name = Name
            .Description = Desc
            .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
            .SQLStatement = sqlStatement

            Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)
            Dim Que As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo

            With Que
                .FilterName = "@Fecha"
                .FilterPrompt = "Fecha"
                .FieldType = "FECHA"
                .EnvironmentVariable = 3
                .CompareOperator = "="

            End With
            Questions.Add(Que)

            If rptInfo.ActualizarPorChk Then
                Clave = rptBal.Save(rptInfo, Questions)
            End If

            If .Id > 0 Then
                Clave = .Id
            Else
                Clave = Clave
            End If
        End With

        Return Clave

    End Function

    ''' <summary>
    ''' Registers the configuration report. Its SQL has no placeholders, so the question list is
    ''' empty. Failures are rethrown with this method's name.
    ''' </summary>
    Function ConfigGeneral() As Integer
        Try

            Dim Clave As Integer = 0
            Dim Name As String = rptConfigGeneral
            Dim Desc As String = "Reporte Para Obtener Informacion de la Configuracion General de Compras"
            Dim rpt As New CLS_BasicReportDAL

            'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
            rpt.ExecuteScript_SP_COM_ConfigGeneral()

            '1.- Elaborar el SQL
            Dim sqlStatement As String = String.Format("EXEC {0}", spConfigGeneral)

            '2.- Revisar si el reporte ya existe
            Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            rptInfo = rptBal.GetReport(Name)
            If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

            With rptInfo
                .Name = Name
                .Description = Desc
                .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
                .SQLStatement = sqlStatement

                Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)

                If rptInfo.ActualizarPorChk Then
                    Clave = rptBal.Save(rptInfo, Questions)
                End If

                If .Id > 0 Then
                    Clave = .Id
                Else
                    Clave = Clave
                End If
            End With

            Return Clave

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ConfigGeneral: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

    ''' <summary>
    ''' Registers the general document report with a required document number and attaches its
    ''' design. Returns the report Id.
    ''' </summary>
    Function DocumentoGeneralCOM_ID() As Integer
        Try

            Dim Clave As Integer = 0

            Dim Name As String = rptDocumentoGeneralCOM_ID
            Dim Desc As String = "Reporte Documento General de Compras"
            Dim rpt As New CLS_BasicReportDAL

            'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
            rpt.ExecuteScript_SP_DocumentoGeneralCOM_ID()

            '1.- Elaborar el SQL
            Dim sqlStatement As String = String.Format("EXEC {0} {1}", spDocumentoGeneralCOM_ID, "@NUM_DOC")

            '2.- Revisar si el reporte ya existe
            Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            rptInfo = rptBal.GetReport(Name)
            If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

            With rptInfo
                .Name = Name
                .Description = Desc
                .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
                .SQLStatement = sqlStatement

                Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)
                Dim Que As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo

                With Que
                    .FilterName = "@NUM_DOC"
                    .FilterPrompt = "Número de Documento"
                    .FieldType = "NUMERO"
                    .Obligatorio = True
                    .CompareOperator = "="

                End With
                Questions.Add(Que)

                If rptInfo.ActualizarPorChk Then
                    Clave = rptBal.Save(rptInfo, Questions)
                End If

                If .Id > 0 Then
                    Clave = .Id
                Else
                    Clave = Clave
                End If

                'Guardamos el diseño del reporte solo si el usuario escoge que se actualize su diseño.-
                If rptInfo.ActualizarPorChk Then
                    Dim data() As Byte = My.Resources.COM_RPT_DocumentoGeneralID

                    'creando el registro para el FrmProgDetSec.-
                    Dim FileBal As New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach
                    Dim FileInfo As New CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo

                    ' Report designs are attached under ProgramSec dbCONF_REPORTES with the report
                    ' Id as IdSec.
                    FileInfo.ProgramSec = "dbCONF_REPORTES"
                    FileInfo.IdSec = Clave
                    FileInfo.AttachDate = Now
                    FileInfo.FileName = "COM_RPT_DocumentoGeneralID.rpt"
                    FileInfo.FileData = data

                    'Si es actualizar por diseño, si actualiza .-
                    FileBal.Save(FileInfo)

                End If

            End With

            Return Clave

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.DocumentoGeneralCOM_ID: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

    ''' <summary>
    ''' Registers the purchase requisition format report, with a folio question restricted to
    ''' requisitions, and attaches its design.
    ''' </summary>
    Function FormatoRC() As Integer
        Try
            Dim Clave As Integer = 0
            Dim Name As String = rptFormatoRC
            Dim Desc As String = "Formato de Requisición de Compra"
            Dim rpt As New CLS_BasicReportDAL

            'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
            rpt.ExecuteScript_SP_FormatoRC()

            '1.- Elaborar el SQL
            Dim sqlStatement As String = String.Format("EXEC {0} {1}", spFormatoRC, "@NUM_DOC")

            '2.- Revisar si el reporte ya existe
            Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            rptInfo = rptBal.GetReport(Name)
            If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

            With rptInfo
                .Name = Name
                .Description = Desc
                .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
                .SQLStatement = sqlStatement

                Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)

                Dim DocCOMBAL As New BusinessLayer.CLS_DocumentoGeneralBAL
                Dim ConfigCOMBAL As New BusinessLayer.CLS_ConfigGeneralBAL
                Dim ConfigCOM As New EntityObjects.CLS_ConfigGeneralInfo
                ConfigCOM = ConfigCOMBAL.GetEntityObject("Num_Doc = 1")

                Dim Que As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo

                With Que
                    .FilterName = "@NUM_DOC"
                    .FilterPrompt = "Folio de Documento"
                    .FieldType = "NUMERO"
                    .Obligatorio = True
                    .CompareOperator = "="
                    ' The folio help lists only documents of type ID_RC. If the configuration row
                    ' is not found, reading ID_RC throws and the catch rethrows it with this
                    ' method's name.
                    .HelpId = DocCOMBAL.GetHelp_DocumentoGeneralRep(ConfigCOM.ID_RC)

                End With
                Questions.Add(Que)

                If rptInfo.ActualizarPorChk Then
                    Clave = rptBal.Save(rptInfo, Questions)
                End If

                If .Id > 0 Then
                    Clave = .Id
                Else
                    Clave = Clave
                End If

                'Guardamos el diseño del reporte solo si el usuario escoge que se actualize su diseño.-
                If rptInfo.ActualizarPorChk Then
                    Dim data() As Byte = My.Resources.COM_RPT_FORMATORC

                    'creando el registro para el FrmProgDetSec.-
                    Dim FileBal As New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach
                    Dim FileInfo As New CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo

                    FileInfo.ProgramSec = "dbCONF_REPORTES"
                    FileInfo.IdSec = Clave
                    FileInfo.AttachDate = Now
                    FileInfo.FileName = "COM_RPT_FORMATORC.rpt"
                    FileInfo.FileData = data

                    'Si es actualizar por diseño, si actualiza .-
                    FileBal.Save(FileInfo)

                End If

            End With

            Return Clave

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.FormatoRC: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

    ''' <summary>
    ''' Shares spDocumentoGeneralCOM_ID with DocumentoGeneralCOM_ID and recreates it as well. Only
    ''' the report name, the folio help and the attached design differ.
    ''' </summary>
    Function FormatoOC() As Integer
        Try
            Dim Clave As Integer = 0

            Dim Name As String = rptFormatoOC
            Dim Desc As String = "Formato de Orden de Compra"
            Dim rpt As New CLS_BasicReportDAL

            'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
            rpt.ExecuteScript_SP_DocumentoGeneralCOM_ID()

            '1.- Elaborar el SQL
            Dim sqlStatement As String = String.Format("EXEC {0} {1}", spDocumentoGeneralCOM_ID, "@NUM_DOC")

            '2.- Revisar si el reporte ya existe
            Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            rptInfo = rptBal.GetReport(Name)
            If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

            With rptInfo
                .Name = Name
                .Description = Desc
                .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
                .SQLStatement = sqlStatement

                Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)

                Dim DocCOMBAL As New BusinessLayer.CLS_DocumentoGeneralBAL
                Dim ConfigCOMBAL As New BusinessLayer.CLS_ConfigGeneralBAL
                Dim ConfigCOM As New EntityObjects.CLS_ConfigGeneralInfo
                ConfigCOM = ConfigCOMBAL.GetEntityObject("Num_Doc = 1")

                Dim Que As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo

                With Que
                    .FilterName = "@NUM_DOC"
                    .FilterPrompt = "Folio de Documento"
                    .FieldType = "NUMERO"
                    .Obligatorio = True
                    .CompareOperator = "="
                    ' The folio help lists only documents of type ID_OC, taken from the purchasing
                    ' configuration row.
                    .HelpId = DocCOMBAL.GetHelp_DocumentoGeneralRep(ConfigCOM.ID_OC)

                End With
                Questions.Add(Que)

                If rptInfo.ActualizarPorChk Then
                    Clave = rptBal.Save(rptInfo, Questions)
                End If

                If .Id > 0 Then
                    Clave = .Id
                Else
                    Clave = Clave
                End If

                'Guardamos el diseño del reporte solo si el usuario escoge que se actualize su diseño.-
                If rptInfo.ActualizarPorChk Then
                    Dim data() As Byte = My.Resources.COM_RPT_FORMATOOC

                    'creando el registro para el FrmProgDetSec.-
                    Dim FileBal As New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach
                    Dim FileInfo As New CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo

                    FileInfo.ProgramSec = "dbCONF_REPORTES"
                    FileInfo.IdSec = Clave
                    FileInfo.AttachDate = Now
                    FileInfo.FileName = "COM_RPT_FORMATOOC.rpt"
                    FileInfo.FileData = data

                    'Si es actualizar por diseño, si actualiza .-
                    FileBal.Save(FileInfo)

                End If

            End With

            Return Clave

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.FormatoOC: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

    Function ReqEspeciales() As Integer
        Try

            Dim Clave As Integer = 0
            Dim Name As String = rptReqEspeciales
            Dim Desc As String = "Reporte de Requisiciones Especiales"
            Dim rpt As New CLS_BasicReportDAL

            'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
            rpt.ExecuteScript_SP_ReqEspeciales()

            '1.- Elaborar el SQL
            Dim sqlStatement As String = String.Format("EXEC {0} {1},{2},{3}", spReqEspeciales, "@FHAINI", "@FHAFIN", "@TPOREQ")

            '2.- Revisar si el reporte ya existe
            Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            rptInfo = rptBal.GetReport(Name)
            If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

            With rptInfo
                .Name = Name
                .Description = Desc
                .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
                .SQLStatement = sqlStatement

                Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)

                Dim Que1 As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo
                With Que1
                    .FilterName = "@FHAINI"
                    .FilterPrompt = "Fecha Inicial"
                    .FieldType = "FECHA"
                    .CompareOperator = "="
                    .Obligatorio = True
                End With
                Questions.Add(Que1)

                Dim Que2 As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo
                With Que2
                    .FilterName = "@FHAFIN"
                    .FilterPrompt = "Fecha Final"
                    .FieldType = "FECHA"
                    .CompareOperator = "="
                    .Obligatorio = True
                End With
                Questions.Add(Que2)

                Dim PrioridadBAL As New BusinessLayer.CLS_PrioridadBAL

                Dim Que3 As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo
                With Que3
                    .FilterName = "@TPOREQ"
                    .FilterPrompt = "Prioridad"
                    .FieldType = "TEXTO"
                    .HelpId = PrioridadBAL.GetHelp_Prioridad()
                    .CompareOperator = "="
                    .Obligatorio = True
                    .DefaultValue = "E"

                End With
                Questions.Add(Que3)

                If rptInfo.ActualizarPorChk Then
                    Clave = rptBal.Save(rptInfo, Questions)
                End If

                If .Id > 0 Then
                    Clave = .Id
                Else
                    Clave = Clave
                End If

                'Guardamos el diseño del reporte solo si el usuario escoge que se actualize su diseño.-
                If rptInfo.ActualizarPorChk Then
                    Dim data() As Byte = My.Resources.COM_RPT_RequisicionesEspeciales

                    'creando el registro para el FrmProgDetSec.-
                    Dim FileBal As New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach
                    Dim FileInfo As New CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo

                    FileInfo.ProgramSec = "dbCONF_REPORTES"
                    FileInfo.IdSec = Clave
                    FileInfo.AttachDate = Now
                    FileInfo.FileName = "COM_RPT_RequisicionesEspeciales.rpt"
                    FileInfo.FileData = data

                    'Si es actualizar por diseño, si actualiza .-
                    FileBal.Save(FileInfo)

                End If

            End With

            Return Clave

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ReqEspeciales: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

    Function OrdenCompraXFecha() As Integer
        Try

            Dim Clave As Integer = 0
            Dim Name As String = rptOCXFecha
            Dim Desc As String = "Ordenes de Compra X Fecha"
            Dim rpt As New CLS_BasicReportDAL

            'Forzamos a borrar/actualizar los StoredProcedures/Views utilizados en el reporte
            rpt.ExecuteScript_SP_OCXFecha()

            '1.- Elaborar el SQL
            Dim sqlStatement As String = String.Format("EXEC {0} {1},{2}", spOCXFecha, "@FTRO2", "@FTRO1")
            '2.- Revisar si el reporte ya existe
            Dim rptBal As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim rptInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            rptInfo = rptBal.GetReport(Name)
            If rptInfo Is Nothing OrElse rptInfo.Id <= 0 Then rptInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

            With rptInfo
                .Name = Name
                .Description = Desc
                .ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Compuesta
                .SQLStatement = sqlStatement

                Dim Questions As New List(Of CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo)

                Dim Que1 As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo
                With Que1
                    .FilterName = "@FTRO1"
                    .FilterPrompt = "Fecha Inicial"
                    .FieldType = "FECHA"
                    .CompareOperator = "="
                    .Obligatorio = True
                End With
                Questions.Add(Que1)

                Dim Que2 As New CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo
                With Que2
                    .FilterName = "@FTRO2"
                    .FilterPrompt = "Fecha Final"
                    .FieldType = "FECHA"
                    .CompareOperator = "="
                    .Obligatorio = True
                End With
                Questions.Add(Que2)

                If rptInfo.ActualizarPorChk Then
                    Clave = rptBal.Save(rptInfo, Questions)
                End If

                If .Id > 0 Then
                    Clave = .Id
                Else
                    Clave = Clave
                End If

                'Guardamos el diseño del reporte solo si el usuario escoge que se actualize su diseño.-
                If rptInfo.ActualizarPorChk Then
                    Dim data() As Byte = My.Resources.COM_RPT_OCXFECHA

                    'creando el registro para el FrmProgDetSec.-
                    Dim FileBal As New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach
                    Dim FileInfo As New CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo

                    FileInfo.ProgramSec = "dbCONF_REPORTES"
                    FileInfo.IdSec = Clave
                    FileInfo.AttachDate = Now
                    FileInfo.FileName = "COM_RPT_OCXFECHA.rpt"
                    FileInfo.FileData = data

                    'Si es actualizar por diseño, si actualiza .-
                    FileBal.Save(FileInfo)

                End If

            End With

            Return Clave

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ReqEspeciales: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

    ''' <summary>
    ''' Dropping first lets the resource script create the procedure anew on every run. The
    ''' existence check matches only procedures, object types P and PC.
    ''' </summary>
    Private Sub ExecuteScript_SP_COM_ConfigGeneral()
        Try
            Dim rptSql As String

            '1.- Build a SQL statement to Drop the SP/View.-
            rptSql = String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'P', N'PC')) DROP PROCEDURE [dbo].[{0}]", spConfigGeneral)

            '2.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            '3.- Build a SQL statement to create the SP/View.-
            rptSql = My.Resources.SP_COM_CONFIGGENERAL

            '4.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteScript_SP_COM_ConfigGeneral: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Sub

    Private Sub ExecuteScript_SP_DocumentoGeneralCOM_ID()
        Try
            Dim rptSql As String

            '1.- Build a SQL statement to Drop the SP/View.-
            rptSql = String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'P', N'PC')) DROP PROCEDURE [dbo].[{0}]", spDocumentoGeneralCOM_ID)

            '2.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            '3.- Build a SQL statement to create the SP/View.-
            rptSql = My.Resources.SP_COM_DocumentoGeneralID

            '4.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteScript_SP_DocumentoGeneralCOM_ID: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Sub

    Private Sub ExecuteScript_SP_FormatoRC()
        Try
            Dim rptSql As String
            Dim sqlEnc As String '10/10/2012

            '1.- Build a SQL statement to Drop the SP/View.-
            rptSql = String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'P', N'PC')) DROP PROCEDURE [dbo].[{0}]", spFormatoRC)

            '2.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            '3.- Build a SQL statement to create the SP/View.-
            rptSql = My.Resources.SP_COM_FORMATORC

            '10/10/2012. Encontramos un error relacionado a las tabals enc y det de eproduct/inventarios, para la para corregir esto
            'Recuperamos el nombre de la tabla enc de eproduct, y la utilizamos cambiar el nombre en el código sql.-
            sqlEnc = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("eProduct", LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            ' The resource script holds the token EPRODUCTENC in place of the eProduct header
            ' table. Its real name is resolved for the current database and substituted before the
            ' script runs.
            rptSql = rptSql.Replace("EPRODUCTENC", sqlEnc)

            '4.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteScript_SP_FormatoRC: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Sub

    Private Sub ExecuteScript_SP_OCXFecha()
        Try
            Dim rptSql As String
            Dim sqlEnc As String '10/10/2010
            '1.- Build a SQL statement to Drop the SP/View.-
            rptSql = String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'P', N'PC')) DROP PROCEDURE [dbo].[{0}]", spOCXFecha)

            '2.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            '3.- Build a SQL statement to create the SP/View.-
            rptSql = My.Resources.SP_COM_OCXFECHA
            'aqui se debe determinar el nombre de la tabla enc de eproduct, para corregir el error reportado anteriormente.-
            sqlEnc = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("eProduct", LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            rptSql = rptSql.Replace("EPRODUCTENC", sqlEnc)

            '4.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteScript_SP_OCXFecha: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Sub

    Private Sub ExecuteScript_SP_ReqEspeciales()
        Try
            Dim rptSql As String

            '1.- Build a SQL statement to Drop the SP/View.-
            rptSql = String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'P', N'PC')) DROP PROCEDURE [dbo].[{0}]", spReqEspeciales)

            '2.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            '3.- Build a SQL statement to create the SP/View.-
            rptSql = My.Resources.SP_COM_REQESPECIALES

            '4.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteScript_SP_ReqEspeciales: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Sub

    Private Sub ExecuteScript_SP_COM_GeneraCierreDia()
        Try
            Dim rptSql As String
            Dim enc, enc_compras As String '15/02/2012

            'NO HA PROBADO 19/01/2012, DONDE SE MODIFICA EL SP PARA GENERAR EL CIERRE DEL DIA, ABORTADO YA QUE ES NECESARIO DESASTOUAR INFORMACION
            '1.- Build a SQL statement to Drop the SP/View.-
            rptSql = String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'P', N'PC')) DROP PROCEDURE [dbo].[{0}]", spGeneraCierreDia)

            '2.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            '3.- Build a SQL statement to create the SP/View.-
            rptSql = My.Resources.SP_COM_GeneraCierreDia

            '15/02/2012. Dado que se han detectado problemas relacionados a las tablas enc y det de productoNET e inventarios,
            'se implementa la determinación del nombre de las tablas de kardex existentes, para solucionar o corregir los mismos.-
            'clave apra determinar el encabezado del documento de venta de eproduct y eaviso.-
            enc = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("eProduct", LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            enc_compras = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("eAviso", LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

            ' Both tokens are replaced before execution. A token left in the script would reach
            ' SQL Server as a literal table name.
            rptSql = rptSql.Replace("EPRODUCTENC", enc)
            rptSql = rptSql.Replace("EAVISOENC", enc_compras)

            '4.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteScript_SP_COM_GeneraCierreDia: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Sub

    Private Sub ExecuteScript_SP_COM_GeneraApertura()
        Try
            Dim rptSql As String
            Dim sqlEnc As String

            '1.- Build a SQL statement to Drop the SP/View.-
            rptSql = String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'P', N'PC')) DROP PROCEDURE [dbo].[{0}]", spGeneraAperturaDia)

            '2.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            '3.- Build a SQL statement to create the SP/View.-
            rptSql = My.Resources.SP_COM_GeneraAperturaDia

            'Se determina el nombre de la tabla eaviso_enc, para solventar el error relacionado con las tablas del tipo enc y det del inventario.-
            sqlEnc = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("eAviso", LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            rptSql = rptSql.Replace("EAVISOENC", sqlEnc)

            '4.- Run
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(rptSql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteScript_SP_COM_GeneraApertura: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Sub

    'Sin BD agregado 30/11/2012.-
    Function ExecuteCierreDiaCOM() As Boolean
        ' Runs the closing procedure directly. It must already exist in the database, and
        ' GeneraCierreDiaCOM recreates it. Returns True or rethrows.
        Try

            Dim sql As String

            'SP_COM_GeneraCierreDia
            sql = String.Format("EXEC {0} ", spGeneraCierreDia)
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(sql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            Return True
        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteCierreDiaCOM: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

    'Sin BD Agregado 30/11/2012
    Function ExecuteAperturaCOM(ByVal Fecha As Date) As Boolean
        ' Runs the opening procedure for the given date. Returns True or rethrows.
        Try

            Dim sql As String

            'SP_COM_GeneraAperturaDia
            sql = String.Format("EXEC {0} '{1}-{2}-{3}' ", spGeneraAperturaDia, Fecha.Year.ToString, Fecha.Month.ToString, Fecha.Day.ToString)
            CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(sql, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString, _Timeout)

            Return True
        Catch ex As Exception
            Dim Msg As String = String.Format("CLS_BasicReportDAL.ExecuteAperturaCOM: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try

    End Function

End Class

End Namespace
