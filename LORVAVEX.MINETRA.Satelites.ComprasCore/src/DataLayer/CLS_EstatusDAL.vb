' Reads, inserts, updates and replicates status records (num_doc, Clave, Descripcion) kept in the
' COM_Estatus book. Reads send SELECT text through SqlHelper and copy row values into
' CLS_EstatusInfo objects. Writes build a CLS_FieldValues list and pass it to
' Functions.InsertinBook or UpdateinBook; each write has one overload that uses the system
' connection and one that takes a connection string. Replicate combines these: it looks for the
' entity's Id on a target connection, then calls the connection-taking Update, or Insert followed
' by a renumbering statement. Every method writes a failure message to the console and rethrows it
' as a new Exception that carries a class and method label.
#Region "Imports"

Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.[GLOBAL]

#End Region

Namespace DataLayer
Public Class CLS_EstatusDAL

#Region "Declarations"

#Region "Private"

    ''' <summary>
    ''' Book key passed to Functions, which resolves the physical header table name from it against
    ''' a given connection, and which InsertinBook and UpdateinBook write through.
    ''' </summary>
    Public Const BookName As String = "COM_Estatus"

    ''' <summary>
    ''' GetEstatus queries this literal table name, while GetEntityObject and Replicate ask
    ''' Functions for the header table of BookName.
    ''' </summary>
    Public Const HeaderTableName As String = "COM_EstatusENC"
    Public Const DetailTableName As String = "COM_EstatusDET"
    Public Const BindingName As String = "Binding-COM_Estatus"
    Public Const SubSetName As String = "SubSet-COM_Estatus"

#End Region

  
#End Region

#Region "Methods"
#Region "Select Methods"

    ''' <summary>
    ''' Always returns a new CLS_EstatusInfo, filled from the first matching row only; when no row
    ''' has the number, the caller gets an object with unset properties rather than Nothing.
    ''' </summary>
    Public Function GetEntityObject(ByVal Num_Doc As Integer) As CLS_EstatusInfo

        Try

            Dim HeaderTable As DataTable
            Dim oEstatusInfo As CLS_EstatusInfo

            Dim sHeaderTableName As String = Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString)

            ' Num_Doc is an Integer, so it formats as plain digits, e.g. 5 gives "Select * from
            ' <header> where num_doc = 5".
            Dim sSelectString As String = String.Format("Select * from {0} where num_doc = {1}", sHeaderTableName, Num_Doc)
            HeaderTable = SqlHelper.ExecuteDatatable(sSelectString, CONFIG.SystemConnectionString)

            oEstatusInfo = New CLS_EstatusInfo

            If HeaderTable IsNot Nothing AndAlso HeaderTable.Rows.Count > 0 Then
                ' Column values are converted implicitly to the property types, so a DBNull in any
                ' of these three columns fails the conversion and surfaces through the Catch as a
                ' wrapped exception.
                oEstatusInfo.Id = HeaderTable.Rows(0)("num_doc")
                oEstatusInfo.Clave = HeaderTable.Rows(0)("Clave")
                oEstatusInfo.Descripcion = HeaderTable.Rows(0)("Descripcion")
            End If

            Return oEstatusInfo


        Catch ex As Exception
            Dim msg As String = String.Format("CLS_EstatusDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Maps every row of the header table into the list in row order; an empty or missing table
    ''' yields an empty list, not Nothing, because oList is assigned whenever no exception occurs.
    ''' </summary>
    Public Function GetEstatus() As List(Of CLS_EstatusInfo)
        Dim oReturn As List(Of CLS_EstatusInfo) = Nothing
        Dim oList As New List(Of CLS_EstatusInfo)

        Try

            Dim table As DataTable
            Dim sSelectString As String
            sSelectString = String.Format("Select * from {0}", HeaderTableName)
            table = SqlHelper.ExecuteDatatable(sSelectString, CONFIG.SystemConnectionString)

            If table IsNot Nothing AndAlso table.Rows.Count > 0 Then

                For i As Integer = 0 To table.Rows.Count - 1

                    Dim oeEstatusInfo As New CLS_EstatusInfo

                    oeEstatusInfo.Id = table.Rows(i)("num_doc")
                    oeEstatusInfo.Clave = table.Rows(i)("Clave")
                    oeEstatusInfo.Descripcion = table.Rows(i)("Descripcion")

                    oList.Add(oeEstatusInfo)
                Next
            End If
            oReturn = oList
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_EstatusDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
        Return oReturn
    End Function

#End Region

#Region "Insert Methods"

    ''' <summary>
    ''' Sends only Clave and Descripcion, leaving num_doc to the book, and returns whatever
    ''' InsertinBook returns, which Replicate uses as the number of the new row.
    ''' </summary>
    Overloads Function Insert(ByVal EntityObject As CLS_EstatusInfo) As Int32

        Try
            If EntityObject IsNot Nothing Then


                With EntityObject
                    Dim CAMPOS As List(Of CLS_FieldValues)
                    CAMPOS = New List(Of CLS_FieldValues)


                    With EntityObject
                        CAMPOS.Add(New CLS_FieldValues("Clave", .Clave))
                        CAMPOS.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With

                    Return Functions.InsertinBook(BookName, CAMPOS, Nothing, CONFIG.SystemConnectionString)
                End With

            Else

                ' This exception is caught by the Catch below and rethrown with the
                ' "CLS_EstatusDAL.Insert:" prefix, so callers see the message once wrapped.
                Throw New Exception("No recibí el parámetro de Estatus.")

            End If

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_EstatusDAL.Insert: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

    ''' <summary>
    ''' Same field list as the overload above, but written through ConnString instead of the system
    ''' connection; Replicate calls this overload.
    ''' </summary>
    Overloads Function Insert(ByVal EntityObject As CLS_EstatusInfo, ByVal ConnString As String) As Integer

        Try
            If EntityObject IsNot Nothing Then


                With EntityObject
                    Dim CAMPOS As List(Of CLS_FieldValues)
                    CAMPOS = New List(Of CLS_FieldValues)


                    With EntityObject
                        CAMPOS.Add(New CLS_FieldValues("Clave", .Clave))
                        CAMPOS.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With

                    Return Functions.InsertinBook(BookName, CAMPOS, Nothing, ConnString)
                End With

            Else

                Throw New Exception("No recibí el parámetro de Estatus.")

            End If

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_EstatusDAL.Insert: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' The Id is sent both as a num_doc field flagged ftIdentity and as the record number argument
    ''' of UpdateinBook, so it must already hold the number of an existing row.
    ''' </summary>
    Overloads Function Update(ByVal EntityObject As CLS_EstatusInfo) As Integer

        Try
            If EntityObject IsNot Nothing Then


                With EntityObject
                    Dim CAMPOS As List(Of CLS_FieldValues)
                    CAMPOS = New List(Of CLS_FieldValues)

                    With EntityObject
                        CAMPOS.Add(New CLS_FieldValues("num_doc", .Id, ModEnums.FieldType.ftIdentity))
                        CAMPOS.Add(New CLS_FieldValues("Clave", .Clave))
                        CAMPOS.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With

                    Return Functions.UpdateinBook(BookName, CAMPOS, Nothing, .Id, CONFIG.SystemConnectionString)
                End With

            Else

                Throw New Exception("No recibí el parámetro de Estatus.")

            End If

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_EstatusDAL.Update: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

    ''' <summary>
    ''' Connection-taking counterpart of the Update above; Replicate calls it when the target
    ''' already has the row.
    ''' </summary>
    Overloads Function Update(ByVal EntityObject As CLS_EstatusInfo, ByVal ConnString As String) As Integer

        Try
            If EntityObject IsNot Nothing Then


                With EntityObject
                    Dim CAMPOS As List(Of CLS_FieldValues)
                    CAMPOS = New List(Of CLS_FieldValues)

                    With EntityObject
                        CAMPOS.Add(New CLS_FieldValues("num_doc", .Id, ModEnums.FieldType.ftIdentity))
                        CAMPOS.Add(New CLS_FieldValues("Clave", .Clave))
                        CAMPOS.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With

                    Return Functions.UpdateinBook(BookName, CAMPOS, Nothing, .Id, ConnString)
                End With

            Else

                Throw New Exception("No recibí el parámetro de Estatus.")

            End If

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_EstatusDAL.Update: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Makes the target connection's book match EntityObject by Id: update when a row with that
    ''' num_doc exists, otherwise insert and renumber. EntityObject must not be Nothing, since its
    ''' Id is read before any check.
    ''' </summary>
    Function Replicate(ByVal EntityObject As CLS_EstatusInfo, ByVal ConnString As String) As Integer

        Dim iresult As Integer = 0
        Try

            Dim HeaderTable As DataTable
            ' Resolved against ConnString rather than the system connection, so the lookup and the
            ' renumbering both use the target's header table name.
            Dim sHeaderTableName As String = Functions.GetHeaderTableName(BookName, ConnString)

            Dim sSelectString As String = String.Format("Select * from {0} where num_doc = {1}", sHeaderTableName, EntityObject.Id)
            HeaderTable = SqlHelper.ExecuteDatatable(sSelectString, ConnString)

            ' E.g. Id 7 found on the target goes to Update; if absent, it takes the insert path
            ' below.
            If HeaderTable IsNot Nothing AndAlso HeaderTable.Rows.Count > 0 Then
                Update(EntityObject, ConnString)
            Else
                ' Insert sends only Clave and Descripcion and the new row takes the target book's
                ' next number, so the source Id is written over it for a later replication to find.
                Dim NewId As Integer = Insert(EntityObject, ConnString)
                ' The names and values arrays pair by position: if Id is 7 and the insert returned
                ' 12, the statement sets num_doc to 7 on the row numbered 12.
                Dim Target As New CLS_BaseDataObject With {.ConnectionString = ConnString}
                Target.ExecuteNonQuery(String.Format("Update {0} set num_doc = @Id where num_doc = @NewId", sHeaderTableName), {"@Id", "@NewId"}, {EntityObject.Id, NewId})
            End If

            Return iresult
        Catch ex As Exception
            ' Insert and Update failures arrive here already prefixed by their own labels, so the
            ' message gains a second prefix.
            Dim msg As String = String.Format("CLS_EstatusDAL.Replicate: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

#End Region

End Class
End Namespace
