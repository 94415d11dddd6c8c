Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects.Complementos

Namespace DataLayer.Interfaces

    ''' <summary>
    ''' The generic SQL interface: the tables where other systems leave the documents to invoice
    ''' (FacturaEncabezado, its lines FacturaDetalle) and the payments (PagoEncabezado, the documents
    ''' they pay PagoDocumentos), in the database of ConnectionString. A header column is named after
    ''' the operation's property (RECEPTORRFC for Receptor.Rfc), except ID, FECHA, NODECONTROL, RFC
    ''' (issuer), SERIE, FOLIO, IVAIMPORTE and TOTALFACTURA; the foreign-trade complement is kept as
    ''' XML in COMERCIOEXTERIOR.
    ''' </summary>
    Public Class CLS_GenericSQLInterfaseDAO

        ''' <summary>
        ''' Reads and writes the interface tables by reflection. HeaderColumns pairs each header
        ''' column with a property path of CLS_InterfaseGenericOperationInfo, and that one list
        ''' drives reading (SetValue), inserting and updating (HeaderValues through GetValue) and
        ''' the CREATE TABLE script (PathType). Lines, payments and paid documents use their own
        ''' scalar properties, upper-cased, as columns, plus IDENCABEZADO or IDPAGO pointing to the
        ''' parent row. Inserts go through InTransaction, so a header and its children are stored
        ''' together or not at all. CLS_RecepcionPagosDAO and CLS_InterfaseGenericSQLBAL reuse the
        ''' table names and scripts declared here.
        ''' </summary>
        Friend Const HeaderTable As String = "FacturaEncabezado"
        Friend Const DetailTable As String = "FacturaDetalle"
        Friend Const PaymentTable As String = "PagoEncabezado"
        Friend Const PaidDocumentsTable As String = "PagoDocumentos"

        ''' <summary>
        ''' Must stay declared above HeaderColumns, because shared fields are initialized in text
        ''' order and BuildHeaderColumns reads this dictionary. The lookup ignores case. A property
        ''' not listed here gets its upper-cased name as its column, so FechaFactura goes to FECHA
        ''' but Estatus goes to ESTATUS.
        ''' </summary>
        Private Shared ReadOnly Renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"Id", "ID"}, {"FechaFactura", "FECHA"}, {"NumeroControl", "NODECONTROL"}, {"RfcEmisor", "RFC"}, {"FolioSerie", "SERIE"},
            {"FolioNumber", "FOLIO"}, {"TotalIva", "IVAIMPORTE"}, {"TotalImporte", "TOTALFACTURA"}}

        ''' <summary>
        ''' Column and property path of each header value.
        ''' </summary>
        Friend Shared ReadOnly HeaderColumns As List(Of KeyValuePair(Of String, String)) = BuildHeaderColumns()

        ''' <summary>
        ''' The only connection the queries and transactions of this class open.
        ''' </summary>
        Public Property ConnectionString As String
        Public Property SystemConnectionString As String
        Public Property DalvatixConnectionString As String

        ''' <summary>
        ''' Messages of the last run (SetNewMensaje).
        ''' </summary>
        Public ReadOnly Property Mensajes As New List(Of String)

        ''' <summary>
        ''' DalvatixConnectionString receives the same string. SystemConnectionString is filled only
        ''' when the global configuration exists and stays Nothing otherwise.
        ''' </summary>
        Public Sub New(ByVal SQLConnString As String)
            ConnectionString = SQLConnString
            DalvatixConnectionString = SQLConnString
            If LORVAVEX.PROCNASA.GLOBAL.CONFIG IsNot Nothing Then SystemConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        End Sub

#Region "Operaciones"
        ''' <summary>
        ''' The last operation with that control number (and, when given, series and issuer RFC), with
        ''' its lines; Nothing when there is none.
        ''' </summary>
        Public Function GetGenericSQLOperation(ByVal NoControl As String, Optional ByVal Serie As String = Nothing, Optional ByVal RFC As String = Nothing) As CLS_InterfaseGenericOperationInfo
            Try
                ' Serie and RFC narrow the search only when non-empty. With ORDER BY ID DESC, TOP
                ' 1 returns the newest row, so a control number stored twice yields the later
                ' insert.
                Dim sql As String = "SELECT TOP 1 * FROM " & HeaderTable & " WHERE NODECONTROL = @NoControl"
                If Not String.IsNullOrEmpty(Serie) Then sql &= " AND SERIE = @Serie"
                If Not String.IsNullOrEmpty(RFC) Then sql &= " AND RFC = @RFC"
                Dim dt As DataTable = CLS_Sql.Table(ConnectionString, sql & " ORDER BY ID DESC", "@NoControl", NoControl, "@Serie", Serie, "@RFC", RFC)
                If dt.Rows.Count = 0 Then Return Nothing
                Dim info As New CLS_InterfaseGenericOperationInfo
                ' A NULL column is skipped, so its property keeps its default. Other values go
                ' through Convert.ChangeType to the property's type, so a numeric(18,6) value
                ' becomes a Decimal.
                For Each c As KeyValuePair(Of String, String) In HeaderColumns
                    If Not IsDBNull(dt.Rows(0)(c.Key)) Then SetValue(info, c.Value, dt.Rows(0)(c.Key))
                Next
                ' The text is the XML that HeaderValues wrote, read back with the same serializer
                ' type. When the column is NULL, CCE stays the empty list the entity starts with.
                If Not IsDBNull(dt.Rows(0)("COMERCIOEXTERIOR")) Then
                    info.CCE = CType(New XmlSerializer(GetType(List(Of CLS_ComercioExteriorInfo))).Deserialize(New IO.StringReader(CStr(dt.Rows(0)("COMERCIOEXTERIOR")))), List(Of CLS_ComercioExteriorInfo))
                End If
                ' The lines are found by the header ID that the loop above just set through the
                ' Id→ID mapping. Ordering by their own identity returns them in the order they
                ' were inserted.
                For Each row As DataRow In CLS_Sql.Table(ConnectionString, "SELECT * FROM " & DetailTable & " WHERE IDENCABEZADO = @Id ORDER BY ID", "@Id", info.Id).Rows
                    info.Detalle.Add(CLS_DalvatixBook.ToEntity(Of CLS_OperacionDetalleInfo)(row))
                Next
                Return info
            Catch ex As Exception
                ' Every failure becomes a plain Exception whose message is prefixed with the
                ' method name. The original exception is not attached as the inner exception.
                Throw New Exception("CLS_GenericSQLInterfaseDAO.GetGenericSQLOperation: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Stores a new operation with its lines; returns its ID (also set in Operacion.Id).
        ''' </summary>
        Public Function Insert(ByVal Operacion As CLS_InterfaseGenericOperationInfo) As Integer
            Try
                Return InTransaction(Function(tx)
                                         ' An unset date (Date.MinValue) becomes the current local
                                         ' time before the values are read. FECHA therefore stores
                                         ' it, and the caller's object shows it too.
                                         If Operacion.FechaFactura = Date.MinValue Then Operacion.FechaFactura = Now
                                         ' HeaderValues leaves out ID. InsertRow returns the new
                                         ' identity, and each line then stores it in IDENCABEZADO.
                                         Operacion.Id = InsertRow(tx, HeaderTable, HeaderValues(Operacion))
                                         For Each line As CLS_OperacionDetalleInfo In Operacion.Detalle
                                             InsertRow(tx, DetailTable, RowValues(line, "IDENCABEZADO", Operacion.Id))
                                         Next
                                         Return Operacion.Id
                                     End Function)
            Catch ex As Exception
                Throw New Exception("CLS_GenericSQLInterfaseDAO.Insert: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Writes the operation's values back to its row (the feedback of the invoicing: UUID,
        ''' series, folio, status, receptor).
        ''' </summary>
        Public Function UpdateFeedBackInfo(ByVal Operacion As CLS_InterfaseGenericOperationInfo) As Integer
            Try
                ' Every header column except ID is written, COMERCIOEXTERIOR included, not only
                ' the feedback fields. The object should be complete, for example one loaded by
                ' GetGenericSQLOperation, or the columns it lacks are overwritten with its
                ' defaults.
                Dim values As List(Of KeyValuePair(Of String, Object)) = HeaderValues(Operacion)
                ' The SET list and Parameters number the same list, so position matches. For three
                ' values the SQL is "A = @p0, B = @p1, C = @p2", the arguments are @p0..@p2
                ' followed by @Id, and the WHERE uses @Id.
                Return CLS_Sql.Execute(ConnectionString, "UPDATE " & HeaderTable & " SET " & String.Join(", ", values.Select(Function(v, i) v.Key & " = @p" & i)) & " WHERE ID = @Id",
                                       Parameters(values).Concat({"@Id", Operacion.Id}).ToArray())
            Catch ex As Exception
                Throw New Exception("CLS_GenericSQLInterfaseDAO.UpdateFeedBackInfo: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Stores the payments with the documents each one pays, all or none.
        ''' </summary>
        Public Sub InsertPago(ByVal Pagos As List(Of CLS_InterphasePago))
            Try
                ' One transaction covers the whole list, so an error in any payment or document
                ' stores none of them. The lambda returns 0 only because InTransaction expects an
                ' Integer.
                InTransaction(Function(tx)
                                  For Each pago As CLS_InterphasePago In Pagos
                                      ' A payment has no parent column. Its own identity becomes
                                      ' the IDPAGO of its documents.
                                      Dim id As Integer = InsertRow(tx, PaymentTable, RowValues(pago, Nothing, Nothing))
                                      ' When Documentos is Nothing it is treated as empty, and the
                                      ' payment is stored alone.
                                      For Each docto As CLS_InterphaseDoctoRelacionado In If(pago.Documentos, New List(Of CLS_InterphaseDoctoRelacionado))
                                          InsertRow(tx, PaidDocumentsTable, RowValues(docto, "IDPAGO", id))
                                      Next
                                  Next
                                  Return 0
                              End Function)
            Catch ex As Exception
                Throw New Exception("CLS_GenericSQLInterfaseDAO.InsertPago: " & ex.Message)
            End Try
        End Sub
#End Region

#Region "Lectura de archivos"
        Public Sub SetNewMensaje(ByVal Mensaje As String)
            Mensajes.Add(Mensaje)
        End Sub

        ''' <summary>
        ''' Element Index of a split text line, trimmed.
        ''' </summary>
        Public Function GetStringValue(ByVal Items As String(), ByVal Index As Integer) As String
            ' A Nothing element gives "". An index past the end of the array throws
            ' IndexOutOfRangeException.
            Return If(Items(Index), "").Trim()
        End Function

        ''' <summary>
        ''' Element Index of a split text line as a number; 0 when it is empty.
        ''' </summary>
        Public Function GetDecimalValue(ByVal Items As String(), ByVal Index As Integer) As Decimal
            Dim value As String = GetStringValue(Items, Index)
            ' The text is parsed in the current culture, so "1,5" and "1.5" can give different
            ' numbers. Non-numeric text throws FormatException. For example, " 12.50 " gives
            ' 12.50.
            Return If(value = "", 0D, Convert.ToDecimal(value))
        End Function
#End Region

#Region "Tablas"
        ''' <summary>
        ''' The CREATE TABLE of each interface table (ID identity; lines and paid documents point to
        ''' their header by IDENCABEZADO / IDPAGO).
        ''' </summary>
        Friend Shared Function TableScripts() As Dictionary(Of String, String)
            Dim header As New List(Of String) From {"ID int IDENTITY(1,1) NOT NULL PRIMARY KEY"}
            ' The columns follow HeaderColumns order, each typed from its property path. For
            ' example, RECEPTORRFC comes from the String Receptor.Rfc and becomes nvarchar(max)
            ' NULL.
            header.AddRange(From c In HeaderColumns Where c.Key <> "ID" Select c.Key & " " & SqlType(PathType(c.Value)))
            header.Add("COMERCIOEXTERIOR nvarchar(max) NULL")
            Return New Dictionary(Of String, String) From {
                {HeaderTable, Script(HeaderTable, header)},
                {DetailTable, Script(DetailTable, ChildColumns(GetType(CLS_OperacionDetalleInfo), "IDENCABEZADO"))},
                {PaymentTable, Script(PaymentTable, ChildColumns(GetType(CLS_InterphasePago), Nothing))},
                {PaidDocumentsTable, Script(PaidDocumentsTable, ChildColumns(GetType(CLS_InterphaseDoctoRelacionado), "IDPAGO"))}}
        End Function

        Private Shared Function Script(ByVal Table As String, ByVal Columns As List(Of String)) As String
            Return "CREATE TABLE " & Table & " (" & String.Join(", ", Columns) & ")"
        End Function

        Private Shared Function ChildColumns(ByVal Type As Type, ByVal ParentColumn As String) As List(Of String)
            Dim columns As New List(Of String) From {"ID int IDENTITY(1,1) NOT NULL PRIMARY KEY"}
            ' Nothing, used for the payment table, means the table gets no parent column.
            If ParentColumn IsNot Nothing Then columns.Add(ParentColumn & " int NOT NULL")
            ' This uses the same upper-casing as RowValues, so the columns created here are the
            ' ones the inserts name.
            columns.AddRange(From p In ScalarProperties(Type) Select p.Name.ToUpperInvariant() & " " & SqlType(p.PropertyType))
            Return columns
        End Function

        Private Shared Function SqlType(ByVal Type As Type) As String
            ' ScalarProperties admits only String, Decimal, Integer, Date and Boolean. The last
            ' line therefore serves String and any type outside those four. Every column allows
            ' NULL.
            If Type Is GetType(Decimal) Then Return "numeric(18,6) NULL"
            If Type Is GetType(Integer) Then Return "int NULL"
            If Type Is GetType(Date) Then Return "datetime NULL"
            If Type Is GetType(Boolean) Then Return "bit NULL"
            Return "nvarchar(max) NULL"
        End Function
#End Region

#Region "Columnas"
        ''' <summary>
        ''' The order is: the operation's own properties, then for Receptor and then EntregarA the
        ''' client fields and the fiscal-address fields (through DomicilioFical, as the property is
        ''' named), then SUCURSAL and TIPOCOMPROBANTE. For example, Receptor's Rfc becomes
        ''' RECEPTORRFC with path "Receptor.Rfc".
        ''' </summary>
        Private Shared Function BuildHeaderColumns() As List(Of KeyValuePair(Of String, String))
            Dim result As New List(Of KeyValuePair(Of String, String))
            For Each p As PropertyInfo In ScalarProperties(GetType(CLS_InterfaseGenericOperationInfo))
                result.Add(New KeyValuePair(Of String, String)(If(Renamed.ContainsKey(p.Name), Renamed(p.Name), p.Name.ToUpperInvariant()), p.Name))
            Next
            For Each party As String In {"Receptor", "EntregarA"}
                For Each p As PropertyInfo In ScalarProperties(GetType(CLS_ClienteInfo))
                    result.Add(New KeyValuePair(Of String, String)((party & p.Name).ToUpperInvariant(), party & "." & p.Name))
                Next
                For Each p As PropertyInfo In ScalarProperties(GetType(CLS_DomicilioFiscalInfo))
                    result.Add(New KeyValuePair(Of String, String)((party & p.Name).ToUpperInvariant(), party & ".DomicilioFical." & p.Name))
                Next
            Next
            result.Add(New KeyValuePair(Of String, String)("SUCURSAL", "Sucursal.Id"))
            result.Add(New KeyValuePair(Of String, String)("TIPOCOMPROBANTE", "TipoComprobante.Descripcion"))
            Return result
        End Function

        Private Shared Function ScalarProperties(ByVal Type As Type) As IEnumerable(Of PropertyInfo)
            ' Only public, writable instance properties of the five scalar types count. Lists,
            ' nested objects and nullable numbers are left out, which is why CCE, Detalle and
            ' Documentos have no column.
            Return From p In Type.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                   Where p.CanWrite AndAlso (p.PropertyType Is GetType(String) OrElse p.PropertyType Is GetType(Decimal) OrElse p.PropertyType Is GetType(Integer) OrElse
                                             p.PropertyType Is GetType(Date) OrElse p.PropertyType Is GetType(Boolean))
        End Function

        Private Shared Function PathType(ByVal Path As String) As Type
            Dim t As Type = GetType(CLS_InterfaseGenericOperationInfo)
            ' The walk starts at the operation type. A path segment with no matching property
            ' makes GetProperty return Nothing, and the next step throws.
            For Each name As String In Path.Split("."c)
                t = t.GetProperty(name).PropertyType
            Next
            Return t
        End Function

        Private Shared Function GetValue(ByVal Target As Object, ByVal Path As String) As Object
            For Each name As String In Path.Split("."c)
                ' A Nothing at any level gives Nothing instead of an error. With Receptor unset,
                ' every RECEPTOR* column receives FieldValue(Nothing).
                If Target Is Nothing Then Return Nothing
                Target = Target.GetType().GetProperty(name).GetValue(Target, Nothing)
            Next
            Return Target
        End Function

        Private Shared Sub SetValue(ByVal Target As Object, ByVal Path As String, ByVal Value As Object)
            Dim names As String() = Path.Split("."c)
            ' Unlike GetValue, every object on the way must exist. The loop reaches the parent of
            ' the last name, and a Nothing Receptor makes the next step throw.
            For i As Integer = 0 To names.Length - 2
                Target = Target.GetType().GetProperty(names(i)).GetValue(Target, Nothing)
            Next
            Dim p As PropertyInfo = Target.GetType().GetProperty(names(names.Length - 1))
            p.SetValue(Target, Convert.ChangeType(Value, p.PropertyType), Nothing)
        End Sub

        Private Shared Function HeaderValues(ByVal Operacion As CLS_InterfaseGenericOperationInfo) As List(Of KeyValuePair(Of String, Object))
            Dim values As List(Of KeyValuePair(Of String, Object)) = (From c In HeaderColumns Where c.Key <> "ID"
                                                                       Select New KeyValuePair(Of String, Object)(c.Key, CLS_DalvatixBook.FieldValue(GetValue(Operacion, c.Value)))).ToList()
            Dim xml As New IO.StringWriter
            ' XML is written only when CCE has items. Otherwise the writer stays empty, and the
            ' column receives Nothing instead of an empty document.
            If Operacion.CCE IsNot Nothing AndAlso Operacion.CCE.Count > 0 Then Call New XmlSerializer(GetType(List(Of CLS_ComercioExteriorInfo))).Serialize(xml, Operacion.CCE)
            values.Add(New KeyValuePair(Of String, Object)("COMERCIOEXTERIOR", If(xml.ToString() = "", Nothing, xml.ToString())))
            Return values
        End Function

        Private Shared Function RowValues(ByVal Entity As Object, ByVal ParentColumn As String, ByVal ParentId As Object) As List(Of KeyValuePair(Of String, Object))
            Dim values As List(Of KeyValuePair(Of String, Object)) = (From p In ScalarProperties(Entity.GetType())
                                                                       Select New KeyValuePair(Of String, Object)(p.Name.ToUpperInvariant(), CLS_DalvatixBook.FieldValue(p.GetValue(Entity, Nothing)))).ToList()
            ' The parent column is appended after the entity's own columns.
            If ParentColumn IsNot Nothing Then values.Add(New KeyValuePair(Of String, Object)(ParentColumn, ParentId))
            Return values
        End Function
#End Region

#Region "SQL"
        ''' <summary>
        ''' The values as parameters @p0, @p1 … in their order.
        ''' </summary>
        Private Shared Function Parameters(ByVal Values As List(Of KeyValuePair(Of String, Object))) As Object()
            ' Each value becomes a name/value pair, with the index taken from its position. For
            ' example, {("A",1),("B",2)} gives {"@p0",1,"@p1",2}, matching the placeholders built
            ' from the same list.
            Return Values.SelectMany(Function(v, i) New Object() {"@p" & i, v.Value}).ToArray()
        End Function

        Private Shared Function InsertRow(ByVal tx As SqlTransaction, ByVal Table As String, ByVal Values As List(Of KeyValuePair(Of String, Object))) As Integer
            ' SCOPE_IDENTITY in the same batch returns the identity this INSERT generated, not one
            ' created by a trigger.
            Using cmd As SqlCommand = CLS_Db.Command(tx.Connection, tx, String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT CAST(SCOPE_IDENTITY() AS int)", Table,
                                                     String.Join(", ", Values.Select(Function(v) v.Key)), String.Join(", ", Values.Select(Function(v, i) "@p" & i))), Parameters(Values))
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Function

        Private Function InTransaction(ByVal Work As Func(Of SqlTransaction, Integer)) As Integer
            Using cn As New SqlConnection(CLS_Sql.Connection(ConnectionString))
                cn.Open()
                Using tx As SqlTransaction = cn.BeginTransaction()
                    ' Work runs on the open transaction, and Commit is reached only when it
                    ' returns. An exception skips Commit, and disposing the uncommitted
                    ' transaction rolls it back.
                    Dim result As Integer = Work(tx)
                    tx.Commit()
                    Return result
                End Using
            End Using
        End Function
#End Region

    End Class

End Namespace

Namespace DataLayer.Complementos

    ''' <summary>
    ''' The payments received through the interface (table PagoEncabezado).
    ''' </summary>
    Public Class CLS_RecepcionPagosDAO

        ''' <summary>
        ''' True when no payment with that control number is stored yet.
        ''' </summary>
        Public Function VerificaPago(ByVal NoDeControl As String, ByVal ConnectionString As String) As Boolean
            ' Counts the rows whose NODECONTROL matches, the column that the NoDeControl property
            ' of CLS_InterphasePago becomes.
            Return CInt(CLS_Sql.Scalar(ConnectionString, "SELECT COUNT(*) FROM " & CLS_GenericSQLInterfaseDAO.PaymentTable & " WHERE NODECONTROL = @n", "@n", NoDeControl)) = 0
        End Function

    End Class

End Namespace

Namespace BusinessLayer.Interfase

    ''' <summary>
    ''' The generic SQL interface's tables.
    ''' </summary>
    Public Class CLS_InterfaseGenericSQLBAL

        ''' <summary>
        ''' Creates the interface tables that the database of the connection lacks.
        ''' </summary>
        Public Shared Sub CreateDatabaseTables(ByVal ConnectionString As String)
            Try
                For Each table As KeyValuePair(Of String, String) In CLS_GenericSQLInterfaseDAO.TableScripts()
                    ' Only missing tables are created, and an existing table keeps its columns. A
                    ' property added to an entity later has no column there, and inserts naming it
                    ' fail.
                    If Not CLS_Sql.TableExists(ConnectionString, table.Key) Then CLS_Sql.Execute(ConnectionString, table.Value)
                Next
            Catch ex As Exception
                Throw New Exception("CLS_InterfaseGenericSQLBAL.CreateDatabaseTables: " & ex.Message)
            End Try
        End Sub

    End Class

End Namespace
