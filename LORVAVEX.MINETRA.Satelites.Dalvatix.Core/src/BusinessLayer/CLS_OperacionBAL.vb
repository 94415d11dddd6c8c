Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

''' <summary>
''' The pre-invoices (operations). Each series keeps them in its own operation book (CLS_SerieInfo.BookId);
''' eFact_Operaciones is the default one. An operation book's header holds the operation, its
''' receptor (flattened: Rfc, RazonSocial, Calle …), its branch (IdSucursal), its type
''' (TipoComprobanteId) and whom it is delivered to (EntregarA…); its lines are the concepts.
''' Values whose column a book lacks are not written.
''' </summary>
Public Class CLS_OperacionBAL

    ''' <summary>
    ''' Used as the book name of m_Default, the book that stores operations whose series or
    ''' operation points to no other book.
    ''' </summary>
    Friend Const DefaultKey As String = "eFact_Operaciones"

    ''' <summary>
    ''' Each spec is a field name, optionally followed by a colon and a type such as NUMERO, FECHA
    ''' or LOGICO. Every header column that Save writes explicitly, such as Rfc, IdSucursal and the
    ''' EntregarA fields, is listed here so that CheckFields can add it to older books.
    ''' </summary>
    Private Shared ReadOnly HeaderFieldSpecs As String() = {"FolioSerie", "FolioNumber:NUMERO", "FechaFactura:FECHA", "InvoiceDate:FECHA", "UUID", "FechaTimbrado:FECHA",
        "IsGenerated:LOGICO", "IsPaid:LOGICO", "TipoComprobanteId:NUMERO", "CondicionesPago", "FormaPago", "MetodoPago", "MotivoDescuento", "Moneda", "NumCtaPago",
        "NumeroOrden", "NumeroControl", "NumeroRemision", "UsoCFDI", "Pago", "Paridad:NUMERO", "Subtotal:NUMERO", "DescuentoImporte:NUMERO", "DescuentoPorciento:NUMERO",
        "TasaIva:NUMERO", "TotalIva:NUMERO", "TotalImporte:NUMERO", "IsrRetenido:NUMERO", "IvaRetenido:NUMERO", "Observaciones1", "Observaciones2", "Observaciones3",
        "Observaciones4", "Observaciones5", "Observaciones10", "ExtraNumerico10:NUMERO", "ClaveCliente", "Rfc", "RazonSocial", "NombreComercial", "Telefono", "Email",
        "Calle", "noExterior", "noInterior", "Referencia", "Colonia", "Localidad", "Municipio", "Estado", "Pais", "CodigoPostal", "IdSucursal:NUMERO",
        "EntregarANombreComercial", "EntregarARazonSocial", "EntregarACalle", "EntregarAColonia", "EntregarAEstado", "EntregarAPais", "Fija:LOGICO"}
    ''' <summary>
    ''' Every line spec carries a third part, D, and no header spec does. OperationsBook joins both
    ''' lists into one flat array, so this suffix is the only mark that separates line fields from
    ''' header fields.
    ''' </summary>
    Private Shared ReadOnly LineFieldSpecs As String() = {"Cantidad:NUMERO:D", "Unidades::D", "Identificacion::D", "Codigo::D", "Descripcion::D", "DescripcionLarga:MEMO:D",
        "ValorUnitario:NUMERO:D", "Importe:NUMERO:D", "DescuentoPorciento:NUMERO:D", "DescuentoImporte:NUMERO:D", "IepsPorcentaje:NUMERO:D", "IepsImporte:NUMERO:D",
        "IVARetPorcentaje:NUMERO:D", "IVARetImporte:NUMERO:D", "ISRRetPorcentaje:NUMERO:D", "ISRRetImporte:NUMERO:D", "ClaveProdServ::D", "ClaveUnidad::D",
        "CuentaPredial::D", "Pedimento::D", "AduanaPedimento::D", "FhaPedimento::D", "ExcluirDelCFD:LOGICO:D", "ExcluirDeImpresion:LOGICO:D",
        "Observaciones::D", "Observaciones2::D", "Observaciones3::D", "Observaciones4::D", "Observaciones5::D", "Observaciones6::D", "Observaciones7::D",
        "Observaciones8::D", "Observaciones9::D", "Observaciones10::D", "ExtraNumerico1:NUMERO:D", "ExtraNumerico2:NUMERO:D", "ExtraNumerico3:NUMERO:D",
        "ExtraNumerico4:NUMERO:D", "ExtraNumerico5:NUMERO:D", "ExtraNumerico6:NUMERO:D", "ExtraNumerico7:NUMERO:D", "ExtraNumerico8:NUMERO:D",
        "ExtraNumerico9:NUMERO:D", "ExtraNumerico10:NUMERO:D"}
    ''' <summary>
    ''' Appended only when IvaEnDetalle is True. Save always asks for them, and any that the detail
    ''' table lacks are then filtered out.
    ''' </summary>
    Private Shared ReadOnly IvaLineFieldSpecs As String() = {"IvaPorciento:NUMERO:D", "IvaImporte:NUMERO:D"}

    ''' <summary>
    ''' This initializer calls OperationsBook while m_Default is still Nothing, which is why
    ''' OperationsBook checks for Nothing before copying the connection string.
    ''' </summary>
    Private ReadOnly m_Default As CLS_DalvatixBook = OperationsBook(DefaultKey, False)

    Public Property ConnectionString As String
        Get
            ' The connection string lives on m_Default. Every other book or BAL built here copies
            ' it at creation time, so set it before calling other members.
            Return m_Default.ConnectionString
        End Get
        Set(ByVal value As String)
            ' Books that OperationsBook has already returned keep their old value. Only books
            ' built after this assignment see the new one.
            m_Default.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' An operation book's declaration (with the lines' IVA fields when IvaEnDetalle).
    ''' </summary>
    Private Function OperationsBook(ByVal Key As String, ByVal IvaEnDetalle As Boolean) As CLS_DalvatixBook
        ' The List constructor copies the shared array, so the AddRange calls below never modify
        ' HeaderFieldSpecs.
        Dim fields As New List(Of String)(HeaderFieldSpecs)
        fields.AddRange(LineFieldSpecs)
        If IvaEnDetalle Then fields.AddRange(IvaLineFieldSpecs)
        ' m_Default is Nothing only during its own initialization. In that single case the new
        ' book gets no connection string.
        Return New CLS_DalvatixBook(Key, "Prefacturas", fields.ToArray()) With {.ConnectionString = If(m_Default Is Nothing, Nothing, m_Default.ConnectionString)}
    End Function

#Region "Books"
    Friend Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        ' All four Books members act on the default book only. Series books are handled by
        ' AlterTableFieldsOperacion and GetConfigurationIvaEnDetalle.
        Return m_Default.GetBookStructure(AssemblyName)
    End Function

    Public Function CheckIfBookExists() As Boolean
        Return m_Default.Exists()
    End Function

    Public Sub CreateOperacionBook()
        m_Default.Create(MOD_Funciones.AssemblyName)
    End Sub

    Public Sub CheckFields()
        m_Default.CheckFields(MOD_Funciones.AssemblyName)
    End Sub

    ''' <summary>
    ''' Adds the fields they lack to every series' operation book.
    ''' </summary>
    Public Sub AlterTableFieldsOperacion()
        Try
            ' Only books referenced by some series are checked, so the default book is not reached
            ' here unless a series points to it. False keeps the IVA line fields out.
            For Each book As CLS_BookInfo In SeriesBooks()
                OperationsBook(book.Name, False).CheckFields(MOD_Funciones.AssemblyName)
            Next
        Catch ex As Exception
            ' The original exception is not kept as InnerException. Only its message survives,
            ' with the method name added in front.
            Throw New Exception("CLS_OperacionBAL.AlterTableFieldsOperacion: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The operation books of the series, each once.
    ''' </summary>
    Private Function SeriesBooks() As List(Of CLS_BookInfo)
        ' Series with BookId 0 are skipped, and ids that GetBook cannot resolve are dropped.
        ' Grouping by Id keeps one entry per book: if series A and B both use book 7 and series C
        ' uses book 9, the result is books 7 and 9.
        Return (From serie As CLS_SerieInfo In New BusinessLayer.CLS_SerieBAL With {.ConnectionString = ConnectionString}.GetSeries() Where serie.BookId > 0
                Select m_Default.BookBal().GetBook(serie.BookId)).Where(Function(b) b IsNot Nothing).GroupBy(Function(b) b.Id).Select(Function(g) g.First()).ToList()
    End Function

    ''' <summary>
    ''' The declaration of operation book BookId with the lines' IVA fields (rate and amount per
    ''' line), for VerifyBookStruct to add them.
    ''' </summary>
    Public Function GetConfigurationIvaEnDetalle(ByVal BookId As Integer) As CLS_BookStructure
        Dim book As CLS_BookInfo = m_Default.BookBal().GetBook(BookId)
        ' Unlike the lookups in Save and GetOperacionByComprobante, an unknown id here raises an
        ' error instead of falling back to the default book.
        If book Is Nothing Then Throw New Exception(String.Format("CLS_OperacionBAL.GetConfigurationIvaEnDetalle: No existe el book {0}.", BookId))
        ' The structure is built under that book's own name with the IVA line specs, so a caller
        ' that applies it adds IvaPorciento and IvaImporte to that book's lines only.
        Return OperationsBook(book.Name, True).GetBookStructure(MOD_Funciones.AssemblyName)
    End Function

    Friend Function DefaultBook() As CLS_BookInfo
        Return m_Default.Book()
    End Function
#End Region

    ''' <summary>
    ''' Stores a new operation in its book (Operacion.BookId, else the default operation book);
    ''' returns its number.
    ''' </summary>
    Public Function Save(ByVal Operacion As CLS_OperacionInfo) As Integer
        ' A BookId of zero or less selects the default book. Otherwise the id is looked up as it
        ' stands.
        Dim book As CLS_BookInfo = If(Operacion.BookId > 0, m_Default.BookBal().GetBook(Operacion.BookId), DefaultBook())
        Return Save(book, Operacion)
    End Function

    ''' <summary>
    ''' Stores a new operation in the series' operation book; returns its number (num_doc).
    ''' </summary>
    Public Function Save(ByVal Serie As CLS_SerieInfo, ByVal Operacion As CLS_OperacionInfo) As Integer
        Dim book As CLS_BookInfo = If(Serie IsNot Nothing AndAlso Serie.BookId > 0, m_Default.BookBal().GetBook(Serie.BookId), Nothing)
        ' This overload requires a series that has its own book. Unlike the other Save overload,
        ' it never falls back to the default book.
        If book Is Nothing Then Throw New Exception(String.Format("CLS_OperacionBAL.Save: La serie {0} no tiene book de operaciones.", If(Serie Is Nothing, "", Serie.Serie)))
        Operacion.Serie = Serie
        ' An explicit FolioSerie is kept. Otherwise the series name is used, which is the value
        ' GetOperacionesPendientes filters on.
        If String.IsNullOrEmpty(Operacion.FolioSerie) Then Operacion.FolioSerie = Serie.Serie
        Return Save(book, Operacion)
    End Function

    Private Function Save(ByVal Book As CLS_BookInfo, ByVal Operacion As CLS_OperacionInfo) As Integer
        Try
            ' TOP 0 returns no rows but does return the column set. These columns decide which
            ' values are actually written, so a book missing some declared field still accepts the
            ' insert.
            Dim headerColumns As DataColumnCollection = CLS_Sql.Table(ConnectionString, String.Format("SELECT TOP 0 * FROM [{0}]", Book.HeaderTableName)).Columns
            Dim lineColumns As DataColumnCollection = CLS_Sql.Table(ConnectionString, String.Format("SELECT TOP 0 * FROM [{0}]", Book.DetailTableName)).Columns
            Dim declared As CLS_DalvatixBook = OperationsBook(Book.Name, True)
            Dim header As List(Of CLS_FieldValues) = declared.Values(Operacion)
            ' A missing receptor or delivery party is replaced by an empty CLS_ClienteInfo, so its
            ' columns are still written with that object's default values.
            Dim r As CLS_ClienteInfo = If(Operacion.Receptor, New CLS_ClienteInfo)
            Dim e As CLS_ClienteInfo = If(Operacion.EntregarA, New CLS_ClienteInfo)
            header.AddRange({New CLS_FieldValues("ClaveCliente", r.ClaveCliente), New CLS_FieldValues("Rfc", r.Rfc), New CLS_FieldValues("RazonSocial", r.RazonSocial),
                             New CLS_FieldValues("NombreComercial", r.NombreComercial), New CLS_FieldValues("Telefono", r.Telefono), New CLS_FieldValues("Email", r.Email)})
            ' An empty prefix writes the receptor address under the bare property names, for
            ' example Calle and Colonia.
            header.AddRange(Address("", r.DomicilioFical))
            ' A missing branch or voucher type is stored as 0. On reading, 0 makes
            ' GetOperacionByComprobante skip the voucher-type lookup and build a branch holding
            ' only that id.
            header.AddRange({New CLS_FieldValues("IdSucursal", If(Operacion.Sucursal Is Nothing, 0, Operacion.Sucursal.Id)),
                             New CLS_FieldValues("TipoComprobanteId", If(Operacion.TipoComprobante Is Nothing, 0, Operacion.TipoComprobante.Id)),
                             New CLS_FieldValues("EntregarANombreComercial", e.NombreComercial), New CLS_FieldValues("EntregarARazonSocial", e.RazonSocial)})
            ' The prefix turns Calle into EntregarACalle. Address properties without a matching
            ' column in this book are dropped by the filter at the insert.
            header.AddRange(Address("EntregarA", e.DomicilioFical))
            Dim lines As New List(Of List(Of CLS_FieldValues))
            ' When Detalle is Nothing, the operation is inserted with no lines.
            For Each line As CLS_OperacionDetalleInfo In If(Operacion.Detalle, New List(Of CLS_OperacionDetalleInfo))
                lines.Add((From v In declared.LineValues(line) Where lineColumns.Contains(v.FieldName)).ToList())
            Next
            ' BookId is set before the insert, and Id is set from the number InsertinBook returns.
            ' Callers therefore find both on the same object they passed in.
            Operacion.BookId = Book.Id
            Operacion.Id = CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(Book.Name, (From v In header Where headerColumns.Contains(v.FieldName)).ToList(), lines, CLS_Sql.Connection(ConnectionString))
            Return Operacion.Id
        Catch ex As Exception
            Throw New Exception("CLS_OperacionBAL.Save: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The pre-invoices marked fixed (Fija) of the series' operation books, with BookId.
    ''' </summary>
    Public Function GetPrefacturasFijas() As DataTable
        ' Only books referenced by series are searched, so fixed pre-invoices in an unreferenced
        ' default book are not returned.
        Dim books As List(Of CLS_BookInfo) = SeriesBooks()
        ' Each book gets the field Fija when it lacks it.
        books.ForEach(Sub(book) OperationsBook(book.Name, False).Book())
        ' BooksRows receives the whole list and the one condition Fija = 1. That condition relies
        ' on the column the previous step ensured.
        Return CLS_DalvatixBook.BooksRows(ConnectionString, books, "Fija = 1")
    End Function

    Private Shared Function Address(ByVal Prefix As String, ByVal Domicilio As CLS_DomicilioFiscalInfo) As IEnumerable(Of CLS_FieldValues)
        ' Returning an empty list lets callers pass the result straight to AddRange.
        If Domicilio Is Nothing Then Return New List(Of CLS_FieldValues)
        ' Reflection covers every public property of CLS_DomicilioFiscalInfo. Each field name is
        ' the prefix plus the property name, so with prefix EntregarA the Colonia property becomes
        ' EntregarAColonia.
        Return From p In GetType(CLS_DomicilioFiscalInfo).GetProperties() Select New CLS_FieldValues(Prefix & p.Name, p.GetValue(Domicilio, Nothing))
    End Function

    ''' <summary>
    ''' Operation OperationId of the series' operation book; Nothing when there is none.
    ''' </summary>
    Public Function GetOperacion(ByVal Serie As CLS_SerieInfo, ByVal OperationId As Integer) As CLS_OperacionInfo
        ' Passing book id 0 means the series' own book is used, or the default book when the
        ' series has none.
        Return GetOperacionByComprobante(Serie, 0, OperationId)
    End Function

    ''' <summary>
    ''' Operation OperationId of book OperationBookId (the series' operation book when 0); Nothing
    ''' when there is none.
    ''' </summary>
    Public Function GetOperacionByComprobante(ByVal Serie As CLS_SerieInfo, ByVal OperationBookId As Integer, ByVal OperationId As Integer) As CLS_OperacionInfo
        ' An explicit OperationBookId wins over the series' book. For example, with
        ' OperationBookId 0 and Serie.BookId 5, book 5 is used; when both are 0, the default book
        ' is used.
        Dim bookId As Integer = If(OperationBookId > 0, OperationBookId, If(Serie Is Nothing, 0, Serie.BookId))
        Dim book As CLS_BookInfo = If(bookId > 0, m_Default.BookBal().GetBook(bookId), DefaultBook())
        If book Is Nothing Then Return Nothing
        Dim rows As DataTable = CLS_Sql.Table(ConnectionString, String.Format("SELECT * FROM [{0}] WHERE NUM_DOC = @Id", book.HeaderTableName), "@Id", OperationId)
        If rows.Rows.Count = 0 Then Return Nothing
        Dim row As DataRow = rows.Rows(0)
        Dim info As New CLS_OperacionInfo With {.Serie = Serie}
        ' The header row is flat, so the operation, the receptor and the receptor's address are
        ' all filled from this same row.
        CLS_DalvatixBook.Fill(info, row)
        info.BookId = book.Id
        CLS_DalvatixBook.Fill(info.Receptor, row)
        ' The row belongs to the operation, so the receptor's Id is cleared rather than left as
        ' whatever Fill set from it.
        info.Receptor.Id = 0
        CLS_DalvatixBook.Fill(info.Receptor.DomicilioFical, row)
        ' Text yields an empty string for absent or null columns, so books without the EntregarA
        ' fields still load.
        info.EntregarA.NombreComercial = Text(row, "EntregarANombreComercial")
        info.EntregarA.RazonSocial = Text(row, "EntregarARazonSocial")
        For Each p In GetType(CLS_DomicilioFiscalInfo).GetProperties()
            p.SetValue(info.EntregarA.DomicilioFical, Text(row, "EntregarA" & p.Name), Nothing)
        Next
        ' Val of an empty string is 0, so a book without IdSucursal gives branch 0. A branch that
        ' cannot be found becomes a stub holding only its id.
        Dim sucursal As Integer = CInt(Val(Text(row, "IdSucursal")))
        info.Sucursal = If(New BusinessLayer.CLS_SucursalBAL().GetSucursal(sucursal), New CLS_SurcursalInfo With {.Id = sucursal})
        Dim tipo As Integer = CInt(Val(Text(row, "TipoComprobanteId")))
        ' When the lookup returns Nothing, the TipoComprobante already on the object is kept.
        If tipo > 0 Then info.TipoComprobante = If(New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}.GetTipoComprobante(tipo), info.TipoComprobante)
        If book.DetailTableName <> "" Then
            ' ORDER BY idDet returns the lines in the order they were stored.
            For Each line As DataRow In CLS_Sql.Table(ConnectionString, String.Format("SELECT * FROM [{0}] WHERE num_doc = @Id ORDER BY idDet", book.DetailTableName), "@Id", OperationId).Rows
                info.Detalle.Add(CLS_DalvatixBook.ToEntity(Of CLS_OperacionDetalleInfo)(line))
            Next
        End If
        Return info
    End Function

    ''' <summary>
    ''' The pre-invoices not yet issued of the series (those of each series' operation book that carry its
    ''' name): NUM_DOC, FolioSerie, FechaFactura, Rfc, RazonSocial, TotalImporte, BookId.
    ''' </summary>
    Public Function GetOperacionesPendientes(ByVal Series As IEnumerable(Of CLS_SerieInfo)) As DataTable
        ' When Series is empty, the result is a DataTable with no columns.
        Dim result As New DataTable
        For Each serie As CLS_SerieInfo In Series
            ' A series without its own book is skipped, so its pre-invoices are never listed here,
            ' even those in the default book.
            Dim book As CLS_BookInfo = If(serie.BookId > 0, m_Default.BookBal().GetBook(serie.BookId), Nothing)
            If book Is Nothing Then Continue For
            ' The FolioSerie filter separates series that share a book. A null IsGenerated counts
            ' as not issued. CVE_BLOQ is returned under the name BookId.
            result.Merge(CLS_Sql.Table(ConnectionString, String.Format("SELECT NUM_DOC, FolioSerie, FechaFactura, Rfc, RazonSocial, TotalImporte, CVE_BLOQ AS BookId FROM [{0}] " &
                                                                       "WHERE NUM_DOC > 0 AND FolioSerie = @Serie AND (IsGenerated = 0 OR IsGenerated IS NULL) ORDER BY NUM_DOC", book.HeaderTableName),
                                       "@Serie", serie.Serie), False, MissingSchemaAction.Add)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Records in pre-invoice OperationId of book OperationBookId the voucher it became: issued, with
    ''' its series, folio, date, fiscal folio (UUID) and stamping date.
    ''' </summary>
    Public Sub MarcarEmitida(ByVal OperationBookId As Integer, ByVal OperationId As Integer, ByVal Comprobante As CLS_ComprobanteInfo)
        Dim book As CLS_BookInfo = m_Default.BookBal().GetBook(OperationBookId)
        ' Setting IsGenerated to True removes the pre-invoice from GetOperacionesPendientes.
        ' FolioSerie is overwritten with the voucher's series, and the lines argument is Nothing.
        CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(book.Name, New List(Of CLS_FieldValues) From {New CLS_FieldValues("IsGenerated", True),
            New CLS_FieldValues("FolioSerie", Comprobante.FolioSeries), New CLS_FieldValues("FolioNumber", Comprobante.FolioNumber),
            New CLS_FieldValues("InvoiceDate", Comprobante.InvoiceDate), New CLS_FieldValues("UUID", Comprobante.UUID),
            New CLS_FieldValues("FechaTimbrado", Comprobante.FechaTimbrado)}, Nothing, OperationId, CLS_Sql.Connection(ConnectionString))
    End Sub

    Private Shared Function Text(ByVal Row As DataRow, ByVal Column As String) As String
        ' Treating a missing column like a null value lets one reader serve books whose columns
        ' differ.
        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return ""
        Return Row(Column).ToString()
    End Function

End Class

Namespace BusinessLayer

    ''' <summary>
    ''' The pre-invoices under the business layer's name (one class: CLS_OperacionBAL).
    ''' </summary>
    Public Class CLS_OperacionBAL
        Inherits Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL
    End Class

End Namespace
