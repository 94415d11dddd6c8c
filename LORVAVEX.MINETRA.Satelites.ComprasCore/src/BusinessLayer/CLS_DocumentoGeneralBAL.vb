Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' Business layer of the purchase documents (book COM_DocumentoGeneral: requisitions, purchase
    ''' orders, warehouse requisitions, with their lines). It declares the book, its views and subsets
    ''' per document type and department, its helps and bindings, and passes saves and reads to
    ''' CLS_DocumentoGeneralDAL.
    ''' </summary>
    Public Class CLS_DocumentoGeneralBAL

#Region "Declarations"
        Public Const BookName As String = CLS_DocumentoGeneralDAL.BookName
        Public Const BindingName As String = CLS_DocumentoGeneralDAL.BindingName
        Public Const SubSetName As String = CLS_DocumentoGeneralDAL.SubSetName

        ''' <summary>
        ''' The header fields (name:type) in the order of the data layer; LOGICO fields are bits.
        ''' </summary>
        Private Shared ReadOnly HeaderFields As String() = {"TipodeDocumento:NUMERO", "ClaveProveedor", "NombreProveedor", "ClaveDepartamen", "NombreDepartame",
            "Estatus", "TipoDescuento", "Descuento:NUMERO", "TotalSubTotal:NUMERO", "TotalIVA:NUMERO", "TotalDescuentos:NUMERO", "TotalGeneral:NUMERO",
            "TipodeIVA", "Factura", "OrdendeCompra", "Observaciones1", "Observaciones2", "Documento:NUMERO", "REF1:NUMERO", "REF2:NUMERO",
            "FechaDocumento:FECHA", "RetIVA:NUMERO", "RetISR:NUMERO", "RetFlete:NUMERO", "RetIVAxArren:NUMERO", "RetISRxArren:NUMERO", "GranTotal:NUMERO",
            "IEPS:NUMERO", "Autorizada", "QuienAutoriza", "ProcesadaOC", "PorcTotalIVA:NUMERO", "TiempoEntrega", "CondicionesPago", "FechaEntrega:FECHA",
            "Uso", "NumRequisicion", "NumReqCompra", "DoctoSD:NUMERO", "DoctoRA:NUMERO", "DoctoRC:NUMERO", "DoctoOrigen:NUMERO", "Prioridad",
            "Definitiva:LOGICO", "FueFaltante"}

        ''' <summary>
        ''' The line fields (name:type).
        ''' </summary>
        Private Shared ReadOnly DetailFields As String() = {"Codigo", "Descripcion", "Cantidad:NUMERO", "PrecioUnitario:NUMERO", "SubTotal:NUMERO",
            "REFDET1:NUMERO", "PorcIVA:NUMERO", "PorcIEPS:NUMERO", "ValorIVA:NUMERO", "ValorIEPS:NUMERO", "Notas", "CantSurtir:NUMERO", "Existencia:NUMERO",
            "CantCompra:NUMERO", "Minimo:NUMERO", "Maximo:NUMERO", "CantSalidas:NUMERO", "CantReqCompra:NUMERO", "DocSalida:NUMERO", "DocReqCompra:NUMERO",
            "DocReqAlmacen:NUMERO", "CantReqAlmacen:NUMERO", "CantAutCompra:NUMERO", "CantFaltante:NUMERO", "FolioProveedor:NUMERO", "Autorizado:LOGICO"}

        ''' <summary>
        ''' The field of the purchasing configuration that holds the document type of each view.
        ''' </summary>
        Private Shared ReadOnly ViewTypes As New Dictionary(Of String, String) From {
            {CLS_DocumentoGeneralDAL.ViewNameREQ, "ID_REQ"}, {CLS_DocumentoGeneralDAL.ViewNameOC, "ID_OC"}, {CLS_DocumentoGeneralDAL.ViewNameSUR, "ID_SUR"},
            {CLS_DocumentoGeneralDAL.ViewNameRA, "ID_RA"}, {CLS_DocumentoGeneralDAL.ViewNameRC, "ID_RC"}, {CLS_DocumentoGeneralDAL.ViewNameOCS, "ID_OCS"},
            {CLS_DocumentoGeneralDAL.ViewNameOCF, "ID_OCF"}, {CLS_DocumentoGeneralDAL.ViewNameOCD, "ID_OCD"}}

        Private m_EntityObjectDAL As New CLS_DocumentoGeneralDAL
#End Region

#Region "eBook"
        ''' <summary>
        ''' The template of the book: the header fields (section "E") and the line fields ("D").
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim list As New CLS_Template_Field_Collection
            For Each section As String() In {HeaderFields, DetailFields}
                Dim y As Integer = 5
                For Each spec As String In section
                    Dim parts As String() = spec.Split(":"c)
                    list.Add(New CLS_Template_Fields With {.FieldName = parts(0), .Description = parts(0), .FieldType = If(parts.Length > 1, parts(1), "TEXTO"),
                        .Length = 250, .SectionType = If(section Is DetailFields, "D"c, "E"c), .Coord_X = 5, .Coord_Y = y, .Width = 200, .TabIndex = y})
                    y += 21
                Next
            Next
            Return list
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Dim bookInfo As New CLS_BookInfo With {.Name = BookName, .Description = "Documentos de Compras",
                    .HeaderTableName = CLS_DocumentoGeneralDAL.HeaderTableName, .DetailTableName = CLS_DocumentoGeneralDAL.DetailTableName}
                Dim tplInfo As New CLS_Template With {.Description = "Documentos de Compras", .Fields = GetTemplateFieldCollection()}
                Return New CLS_BookStructure(AssemblyName, bookInfo, "Book para la captura de Requisiciones y Ordenes de Compra.", tplInfo)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_DocumentoGeneralBAL.GetBookStructure: {0}", ex.Message), ex)
            End Try
        End Function
#End Region

#Region "DB"
        ''' <summary>
        ''' Id 0 stores a new document and returns its number; any other Id is rewritten (its lines
        ''' replaced) and returned.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_DocumentoGeneralInfo) As Integer
            Try
                If EntityObject Is Nothing Then Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
                If EntityObject.Id = 0 Then Return m_EntityObjectDAL.Insert(EntityObject)
                m_EntityObjectDAL.Update(EntityObject)
                Return EntityObject.Id
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_DocumentoGeneralBAL.Save: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        Public Function GetEntityObject(ByVal Num_Doc As Integer) As CLS_DocumentoGeneralInfo
            Return m_EntityObjectDAL.GetEntityObject(Num_Doc)
        End Function

        ''' <summary>
        ''' The first document that meets the filter (SQL on the header's columns).
        ''' </summary>
        Public Function GetEntityObject(ByVal Filtro As String) As CLS_DocumentoGeneralInfo
            Return m_EntityObjectDAL.GetEntityObject(Filtro)
        End Function

        Public Sub ExecuteScript_AfectaDocumento_INSERT()
            m_EntityObjectDAL.ExecuteScript_AfectaDocumento_INSERT()
        End Sub
#End Region

#Region "Ayudas e importaciones"
        ''' <summary>
        ''' The help (lookup) of the documents of one type: their folio and date.
        ''' </summary>
        Public Function GetHelp_DocumentoGeneral(ByVal TipoDoc As String) As Integer
            Return New Documentos().Help("-" & TipoDoc)
        End Function

        ''' <summary>
        ''' The help of the documents of one type that a report's folio question offers.
        ''' </summary>
        Public Function GetHelp_DocumentoGeneralRep(ByVal TipoDoc As String) As Integer
            Return New Documentos().Help("-REP-" & TipoDoc)
        End Function

        ''' <summary>
        ''' The help of the articles (book eProduct) that the lines' Codigo offers.
        ''' </summary>
        Public Function GetHelp_Articulo() As Integer
            Return New Articulos().Help("")
        End Function

        ''' <summary>
        ''' Points the book's fields at their helps: document type, status, priority, supplier,
        ''' department, IVA type and, on the lines, the article.
        ''' </summary>
        Public Sub AyudaDocumentoGeneral()
            Dim templateId As Integer = New CLS_Book().GetBook(BookName).TemplateId
            SetField(templateId, "TipodeDocumento", "E"c, Sub(f) f.HelpId = New CLS_TipoDocumentoBAL().GetHelp_TipoDocumento())
            SetField(templateId, "Estatus", "E"c, Sub(f) f.HelpId = New CLS_EstatusBAL().GetHelp_Estatus())
            SetField(templateId, "Prioridad", "E"c, Sub(f) f.HelpId = New CLS_PrioridadBAL().GetHelp_Prioridad())
            SetField(templateId, "ClaveProveedor", "E"c, Sub(f) f.HelpId = New InventCore.BusinessLayer.CLS_SupplierBAL().GetSupplierHelpConfiguration())
            SetField(templateId, "ClaveDepartamen", "E"c, Sub(f) f.HelpId = New InventCore.BusinessLayer.CLS_DepartamentoBAL().GetHelp_Departamento())
            SetField(templateId, "TipodeIVA", "E"c, Sub(f) f.HelpId = New InventCore.BusinessLayer.CLS_TipoIVABAL().GetHelp_TipoIVA())
            SetField(templateId, "Codigo", "D"c, Sub(f) f.HelpId = GetHelp_Articulo())
        End Sub

        ''' <summary>
        ''' Binds the supplier and department keys to their catalogues (choosing the key fills the
        ''' name beside it) and the lines' article code to the articles.
        ''' </summary>
        Public Sub ImportDocumentoGeneral()
            Dim templateId As Integer = New CLS_Book().GetBook(BookName).TemplateId
            Dim supplier As New InventCore.BusinessLayer.CLS_SupplierBAL
            Dim depto As New InventCore.BusinessLayer.CLS_DepartamentoBAL
            SetField(templateId, "ClaveProveedor", "E"c, Sub(f) Bind(f, "RFC", supplier.GetBinding("RFC", f.Description), True))
            SetField(templateId, "NombreProveedor", "E"c, Sub(f) Bind(f, "RazonSocial", supplier.GetBinding("RazonSocial", f.Description), False))
            SetField(templateId, "ClaveDepartamen", "E"c, Sub(f) Bind(f, "Clave", depto.GetBinding("Clave", f.Description), True))
            SetField(templateId, "NombreDepartame", "E"c, Sub(f) Bind(f, "Descripcion", depto.GetBinding("Descripcion", f.Description), False))
            SetField(templateId, "Codigo", "D"c, Sub(f) Bind(f, "Clave", New Articulos().GetBinding("Clave", f.Description), True))
            SetField(templateId, "Descripcion", "D"c, Sub(f) Bind(f, "Descripcion", New Articulos().GetBinding("Descripcion", f.Description), False))
        End Sub

        ''' <summary>
        ''' Registers the document report (COM_DocumentoGeneralID, one folio question) in the report
        ''' book when it is not there, marked so that the module's verification keeps it up to date.
        ''' </summary>
        Public Sub InsertarReporteDocumentoGeneral()
            Dim rptBal As New CLS_ReportBAL
            If rptBal.GetId(CLS_BasicReportDAL.rptDocumentoGeneralCOM_ID) > 0 Then Exit Sub
            Dim report As New CLS_ReportInfo With {.Name = CLS_BasicReportDAL.rptDocumentoGeneralCOM_ID, .Description = "Reporte Documento General de Compras",
                .ReportType = CLS_ReportInfo.eReportType.Compuesta, .ActualizarPorChk = True,
                .SQLStatement = String.Format("EXEC {0} {1}", CLS_BasicReportDAL.spDocumentoGeneralCOM_ID, "@NUM_DOC")}
            rptBal.Save(report, New List(Of CLS_ReportQuestionInfo) From {New CLS_ReportQuestionInfo With {.FilterName = "@NUM_DOC",
                .FilterPrompt = "Número de Documento", .FieldType = "NUMERO", .Obligatorio = True, .CompareOperator = "="}})
        End Sub
#End Region

#Region "Vistas y Subsets"
        ''' <summary>
        ''' The view of one document type (ViewName, e.g. "ORDEN DE COMPRA"), or of one department
        ''' when DeptClave is given ("REQUISICION" &amp; clave): the book's fields, with the type of
        ''' the purchasing configuration and the department as defaults. Returns its id; an existing
        ''' view is returned untouched.
        ''' </summary>
        Public Function GetOrCreateView(ByVal ViewName As String, ByVal DeptClave As String) As Integer
            Try
                Dim existing As New CLS_Template(ViewName & DeptClave)
                If existing.Id > 0 Then Return existing.Id
                Dim book As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim view As New CLS_View With {.Description = ViewName & DeptClave, .BookId = book.Id, .ParentTemplate = book.TemplateId}
                view.Fields = New CLS_Template With {.Id = book.TemplateId}.Fields
                Dim config As CLS_ConfigGeneralInfo = New CLS_ConfigGeneralBAL().GetEntityObject("num_doc = 1")
                If ViewTypes.ContainsKey(ViewName) AndAlso config IsNot Nothing Then
                    view.Fields.GetField("TipodeDocumento", "E"c).DefaultValue = CStr(CallByName(config, ViewTypes(ViewName), CallType.Get))
                End If
                If DeptClave <> "" Then view.Fields.GetField("ClaveDepartamen", "E"c).DefaultValue = DeptClave
                Return view.Save()
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_DocumentoGeneralBAL.GetOrCreateView: {0}", ex.Message), ex)
            End Try
        End Function

        Public Function GetOrCreateSubset(ByVal ViewName As String, ByVal Active As Boolean) As CLS_SubsetInfo
            Return GetOrCreateSubset(ViewName, "", Active)
        End Function

        ''' <summary>
        ''' The subset over a view, coded "SubSet-&lt;view&gt;&lt;clave&gt;-ACTIVOS" or "-HISTORICOS" as the menus
        ''' look it up; Nothing when the view does not exist. It lists the documents of the view's
        ''' document type (and department), still open (active) or made definitive by the day close
        ''' (historic).
        ''' </summary>
        Public Function GetOrCreateSubset(ByVal ViewName As String, ByVal DeptClave As String, ByVal Active As Boolean) As CLS_SubsetInfo
            Dim subsetBLL As New CLS_SubSet
            Dim code As String = String.Format("SubSet-{0}{1}-{2}", ViewName, DeptClave, If(Active, "ACTIVOS", "HISTORICOS"))
            Dim subsetInfo As CLS_SubsetInfo = subsetBLL.GetSubSetConfiguration(code)
            If subsetInfo IsNot Nothing Then Return subsetInfo
            Dim view As New CLS_Template(ViewName & DeptClave)
            If view.Id <= 0 Then Return Nothing
            Dim filter As New List(Of String) From {If(Active, "ISNULL([Definitiva], False) = False", "[Definitiva] = True")}
            For Each name As String In {"TipodeDocumento", "ClaveDepartamen"}
                Dim value As String = view.Fields.GetField(name, "E"c).DefaultValue
                If value <> "" Then filter.Add(String.Format("[{0}] = '{1}'", name, value.Replace("'", "''")))
            Next
            subsetInfo = New CLS_SubsetInfo With {.Code = code, .Title = String.Format("{0}{1} - {2}", ViewName, DeptClave, If(Active, "Activos", "Históricos")),
                .SourceType = CLS_SubsetInfo.eSubSetSourceType.View, .SourceId = view.Id, .Filter = String.Join(" AND ", filter), .AllowNew = Active, .AllowEdit = Active, .ReadOnly = Not Active,
                .DisplayEmailButton = False, .DisplayExcelButton = True, .DisplayPreviewButton = True}
            subsetInfo.Id = subsetBLL.Save(subsetInfo)
            Return subsetInfo
        End Function

        ''' <summary>
        ''' The subset of all the documents of the book; Nothing when the book is not registered.
        ''' </summary>
        Public Function GetOrCreateDefaultSubset() As CLS_SubsetInfo
            Return New Documentos().GetOrCreateDefaultSubset()
        End Function
#End Region

#Region "Private"
        ''' <summary>
        ''' The documents of the book seen as a catalogue, for the helps of their folios and the
        ''' subset of all the documents.
        ''' </summary>
        Private Class Documentos
            Inherits InventCore.BusinessLayer.CLS_CatalogoBAL
            Public Sub New()
                MyBase.New(BookName, SubSetName, "Documentos de Compras")
                Fields = {"num_doc", "FechaDocumento"}
            End Sub
            Public Function Help(ByVal Suffix As String) As Integer
                Return GetHelp(Suffix)
            End Function
        End Class

        ''' <summary>
        ''' The articles (book eProduct) seen as a catalogue, for the help and bindings of the lines.
        ''' </summary>
        Private Class Articulos
            Inherits InventCore.BusinessLayer.CLS_CatalogoBAL
            Public Sub New()
                MyBase.New("eProduct", "", "Artículos")
            End Sub
            Public Function Help(ByVal Suffix As String) As Integer
                Return GetHelp(Suffix)
            End Function
        End Class

        Private Shared Sub Bind(ByVal Field As CLS_Template_Fields, ByVal BindingField As String, ByVal BindingTable As Integer, ByVal IsKey As Boolean)
            Field.BindingField = BindingField
            Field.BindingTable = BindingTable
            Field.isKeyField = IsKey
        End Sub

        ''' <summary>
        ''' Changes the stored field of the template (when there is one) and saves it.
        ''' </summary>
        Private Shared Sub SetField(ByVal TemplateId As Integer, ByVal FieldName As String, ByVal Section As Char, ByVal Change As Action(Of CLS_Template_Fields))
            Dim found As CLS_Template_Field_Collection = CLS_Template_Fields.FindBy(New CLS_Template_Fields With {.FieldName = FieldName, .SectionType = Section, .TemplateId = TemplateId})
            If found Is Nothing OrElse found.Count = 0 Then Exit Sub
            Change(found(0))
            found(0).Save()
        End Sub
#End Region

    End Class

End Namespace
