Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.InventCore.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The general documents of a warehouse, kept in its book INV_DocumentoGeneral.
    ''' </summary>
    Public Class CLS_DocumentoGeneralBAL

        ''' <summary>
        ''' The name of the book whose header and detail the two Save overloads write, one row per
        ''' header plus one per line.
        ''' </summary>
        Public Const BookName As String = "INV_DocumentoGeneral"

        ''' <summary>
        ''' Saves the document with its lines in the warehouse's database (ConnString) and gives its
        ''' number.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_DocumentoGeneralInfo, ByVal ConnString As String) As Integer
            Try
                ' Header and Lines build the field lists fresh on each call; the number returned
                ' is whatever InsertinBook gives back for the new document.
                Return Functions.InsertinBook(BookName, Header(Info), Lines(Info), ConnString)
            Catch ex As Exception
                ' Any failure reaches the caller as a plain Exception whose message is prefixed
                ' with the class and method; only the message of the original error is kept.
                Throw New Exception("CLS_DocumentoGeneralBAL.Save: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves the document in the system database with the fields the purchasing module fills as
        ''' well (a stock issue to a department) and gives its number.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_DocumentoGeneralInfo) As Integer
            Try
                ' Header returns a new list, so adding the extra fields here leaves the other
                ' overload's header untouched.
                Dim values As List(Of CLS_FieldValues) = Header(Info)
                ' Nine fields are added on top of the fifteen from Header, giving 24 header values
                ' in this overload against 15 in the other.
                values.AddRange({New CLS_FieldValues("Descuento", Info.Descuento), New CLS_FieldValues("Observaciones1", Info.Observaciones1),
                    New CLS_FieldValues("RetFlete", Info.RetFlete), New CLS_FieldValues("RetISR", Info.RetISR), New CLS_FieldValues("RetISRxArren", Info.RetISRxArren),
                    New CLS_FieldValues("RetIVA", Info.RetIVA), New CLS_FieldValues("RetIVAxArren", Info.RetIVAxArren),
                    New CLS_FieldValues("TipoDescuento", Info.TipoDescuento), New CLS_FieldValues("TotalDescuentos", Info.TotalDescuentos)})
                Return Functions.InsertinBook(BookName, values, Lines(Info))
            Catch ex As Exception
                Throw New Exception("CLS_DocumentoGeneralBAL.Save: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The header values shared by both Save overloads, each paired with the book column of the
        ''' same name, spelled as the columns are.
        ''' </summary>
        Private Shared Function Header(ByVal Info As CLS_DocumentoGeneralInfo) As List(Of CLS_FieldValues)
            Return New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("TipodeDocumento", Info.TipodeDocumento), New CLS_FieldValues("ClaveDepartamen", Info.ClaveDepartamen),
                New CLS_FieldValues("NombreDepartame", Info.NombreDepartame), New CLS_FieldValues("Estatus", Info.Estatus),
                New CLS_FieldValues("Factura", Info.Factura), New CLS_FieldValues("FechaDocumento", Info.FechaDocumento),
                New CLS_FieldValues("Observaciones2", Info.Observaciones2), New CLS_FieldValues("TipodeIVA", Info.TipodeIVA),
                New CLS_FieldValues("RFCCliente", Info.RFCCliente), New CLS_FieldValues("RSCliente", Info.RSCliente),
                New CLS_FieldValues("TotalSubTotal", Info.TotalSubTotal), New CLS_FieldValues("TotalImpuestos", Info.TotalImpuestos),
                New CLS_FieldValues("IEPS", Info.IEPS), New CLS_FieldValues("TotalGeneral", Info.TotalGeneral), New CLS_FieldValues("GranTotal", Info.GranTotal)}
        End Function

        ''' <summary>
        ''' Builds one inner list of nine column values per detail line of the document.
        ''' </summary>
        Private Shared Function Lines(ByVal Info As CLS_DocumentoGeneralInfo) As List(Of List(Of CLS_FieldValues))
            Dim result As New List(Of List(Of CLS_FieldValues))
            ' Lines keep the order of Info.Detalle; an empty Detalle gives an empty outer list, so
            ' the header is saved with no lines, and a Detalle of Nothing makes the For Each
            ' throw.
            For Each line As CLS_DocumentoGeneralDETInfo In Info.Detalle
                result.Add(New List(Of CLS_FieldValues) From {
                    New CLS_FieldValues("Codigo", line.Codigo), New CLS_FieldValues("Descripcion", line.Descripcion),
                    New CLS_FieldValues("Cantidad", line.Cantidad), New CLS_FieldValues("PrecioUnitario", line.PrecioUnitario),
                    New CLS_FieldValues("SubTotal", line.SubTotal), New CLS_FieldValues("PorcIVA", line.PorcIVA),
                    New CLS_FieldValues("ValorIVA", line.ValorIVA), New CLS_FieldValues("PorcIEPS", line.PorcIEPS),
                    New CLS_FieldValues("ValorIEPS", line.ValorIEPS)})
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' The departments of a warehouse, kept in its book INV_Departamento.
    ''' </summary>
    Public Class CLS_DepartamentoBAL

        ''' <summary>
        ''' The other part of this partial class passes this name to the catalogue base constructor,
        ''' so both parts work on the same book.
        ''' </summary>
        Public Const BookName As String = "INV_Departamento"

        ''' <summary>
        ''' The first department meeting the condition (SQL on the book's columns) in the warehouse's
        ''' database (ConnString); Nothing when none does.
        ''' </summary>
        Public Function GetEntityObject(ByVal Filter As String, ByVal ConnString As String) As CLS_DepartamentoInfo
            Try
                ' The table is looked up in the database named by ConnString, not the system one.
                Dim table As String = Functions.GetHeaderTableName(BookName, ConnString)
                ' When no table name comes back, Nothing is returned without running any query.
                If table = "" Then Return Nothing
                ' The parentheses around the filter keep an OR inside it from getting past the
                ' NUM_DOC > 0 condition; an empty filter leaves "()" and fails as SQL.
                Dim rows As DataTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT Clave, Descripcion FROM [{0}] WHERE NUM_DOC > 0 AND ({1})", table, Filter), ConnString)
                If rows.Rows.Count = 0 Then Return Nothing
                ' Only the first matching row is used, in whatever order the query returns them; a
                ' DBNull key or description becomes an empty string through ToString.
                Return New CLS_DepartamentoInfo With {.Clave = rows.Rows(0)("Clave").ToString(), .Descripcion = rows.Rows(0)("Descripcion").ToString()}
            Catch ex As Exception
                Throw New Exception("CLS_DepartamentoBAL.GetEntityObject: " & ex.Message)
            End Try
        End Function

    End Class

End Namespace
