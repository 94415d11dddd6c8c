#Region " Imports "

Imports System.Data.SqlClient

Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.[GLOBAL]


Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer


#End Region

Namespace DataLayer
''' <summary>
''' Reads, inserts and updates general purchasing-configuration records stored in the book named by
''' BookName. Each operation works either on the system connection from CONFIG or on a connection
''' string the caller passes. Each read overload resolves the physical header table through
''' GetHeaderTableName and runs a plain SELECT through SqlHelper. It then copies the first returned
''' row, column by column, into a new CLS_ConfigGeneralInfo and replaces database nulls with
''' defaults. Insert and Update go the other way: they turn the entity into a list of
''' CLS_FieldValues entries (column name, value, field type) and hand it to InsertinBook or
''' UpdateinBook. The class keeps no state of its own, and every method rewraps any failure in a new
''' exception whose message starts with a method prefix and is also written to the console.
''' </summary>
Public Class CLS_ConfigGeneralDAL

#Region " Declaraciones "
    ''' <summary>
    ''' Key passed to GetHeaderTableName, InsertinBook and UpdateinBook in every method below, so
    ''' changing it moves all reads and writes of this class to a different book.
    ''' </summary>
    Public Const BookName As String = "COM_Config_General"
    ''' <summary>
    ''' The header and detail table names are the book name with ENC and DET appended, and the
    ''' binding and subset names put the book name after a fixed prefix.
    ''' </summary>
    Public Const HeaderTableName As String = "COM_Config_GeneralENC"
    Public Const DetailTableName As String = "COM_Config_GeneralDET"
    Public Const BindingName As String = "Binding-COM_Config_General"
    Public Const SubSetName As String = "SubSet-COM_Config_General"
#End Region


    ''' <summary>
    ''' Retorna una entidad de Configuración General usando el valor de su identificador único
    ''' </summary>
    ''' <param name="Num_Doc">Identificador único de la Configuración General</param>
    ''' <returns>Objeto CLS_ConfigGeneralInfo cargado con los datos de la Configuración General</returns>
    Public Function GetEntityObject(ByVal Num_Doc As Integer) As CLS_ConfigGeneralInfo
        Try
            ' The table name is resolved on the same system connection that runs the query, so the
            ' lookup and the SELECT target the same database.
            Dim TableName As String = GetHeaderTableName(BookName, CONFIG.SystemConnectionString)
            ' The integer is formatted straight into the SQL text, so Num_Doc 15 yields "Select *
            ' from <table> where num_doc = 15"; as an Integer it can only contribute digits and an
            ' optional minus sign.
            Dim SQL As String = String.Format("Select * from {0} where num_doc = {1}", TableName, Num_Doc)
            ' ExecuteDatatable runs the text as given on the connection; the check below covers
            ' both a Nothing result and a table with no rows.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(SQL, CONFIG.SystemConnectionString)

            ' The entity is created before the row check, so a number that matches nothing still
            ' returns an object, never Nothing, with every property left at whatever a new
            ' CLS_ConfigGeneralInfo holds.
            Dim Entity As New CLS_ConfigGeneralInfo

            ' Only row 0 is copied; with an equality match on num_doc, any further rows sharing
            ' that number would be ignored.
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                With Entity
                    ' IIf is an ordinary function, so both branches are evaluated before the
                    ' choice: the column is read even when it is null, and a missing column raises
                    ' an error that ends in the Catch block. The Object result is converted to the
                    ' property's type on assignment, so DBNull becomes 0 here and a stored number
                    ' is kept as is.
                    .Id = IIf(IsDBNull(dt.Rows(0)("Num_Doc")), 0, dt.Rows(0)("Num_Doc"))
                    .NomEmpresa = IIf(IsDBNull(dt.Rows(0)("NomEmpresa")), "", dt.Rows(0)("NomEmpresa"))
                    .ProvAjuste = IIf(IsDBNull(dt.Rows(0)("ProvAjuste")), "", dt.Rows(0)("ProvAjuste"))
                    .DeptoAjustes = IIf(IsDBNull(dt.Rows(0)("DeptoAjustes")), "", dt.Rows(0)("DeptoAjustes"))
                    .ID_OC = IIf(IsDBNull(dt.Rows(0)("ID_OC")), "", dt.Rows(0)("ID_OC"))
                    .ID_SUR = IIf(IsDBNull(dt.Rows(0)("ID_SUR")), "", dt.Rows(0)("ID_SUR"))
                    .ID_REQ = IIf(IsDBNull(dt.Rows(0)("ID_REQ")), "", dt.Rows(0)("ID_REQ"))
                    .ID_RA = IIf(IsDBNull(dt.Rows(0)("ID_RA")), "", dt.Rows(0)("ID_RA"))
                    .ID_RC = IIf(IsDBNull(dt.Rows(0)("ID_RC")), "", dt.Rows(0)("ID_RC"))
                    ' The tolerance percentage falls back to the number 0, while the text columns
                    ' fall back to an empty string. Each default has to convert to its property's
                    ' type, because the assignment converts whatever IIf returns.
                    .PorcTolerancia = IIf(IsDBNull(dt.Rows(0)("PorcTolerancia")), 0, dt.Rows(0)("PorcTolerancia"))
                    .NombreProveedor = IIf(IsDBNull(dt.Rows(0)("NombreProveedor")), "", dt.Rows(0)("NombreProveedor"))

                    .NombreDepto = IIf(IsDBNull(dt.Rows(0)("NombreDepto")), "", dt.Rows(0)("NombreDepto"))

                    ' A null system date is replaced by Now, so the entity reports the moment of
                    ' the read. An Update that passes this entity back unchanged then writes that
                    ' moment into fhaSistema.
                    .fhaSistema = IIf(IsDBNull(dt.Rows(0)("fhaSistema")), Now, dt.Rows(0)("fhaSistema"))
                    ' TopeDePrecios, Contabilizar and PreciosConFecha default to an empty string
                    ' here and are written back as FieldTypeChar by Insert and Update, so both
                    ' directions treat them as text.
                    .TopeDePrecios = IIf(IsDBNull(dt.Rows(0)("TopeDePrecios")), "", dt.Rows(0)("TopeDePrecios"))
                    .Contabilizar = IIf(IsDBNull(dt.Rows(0)("Contabilizar")), "", dt.Rows(0)("Contabilizar"))
                    .PreciosConFecha = IIf(IsDBNull(dt.Rows(0)("PreciosConFecha")), "", dt.Rows(0)("PreciosConFecha"))
                    .ID_OCS = IIf(IsDBNull(dt.Rows(0)("ID_OCS")), "", dt.Rows(0)("ID_OCS"))
                    .ID_OCF = IIf(IsDBNull(dt.Rows(0)("ID_OCF")), "", dt.Rows(0)("ID_OCF"))
                    .ID_OCD = IIf(IsDBNull(dt.Rows(0)("ID_OCD")), "", dt.Rows(0)("ID_OCD"))

                End With
            End If

            ' Reached both when a row was copied and when nothing matched; the empty-result case
            ' is not signalled in any other way.
            Return Entity
        Catch ex As Exception
            ' Any error from the table lookup, the query or a column conversion ends here. For
            ' example, a renamed column produces "CLS_ConfigGeneralInfo.GetEntityObject: "
            ' followed by the original message text.
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            ' The new Exception carries only the message text; the original exception's type and
            ' stack trace are not attached to it as an inner exception.
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Retorna una entidad de Configuración General usando un filtro 
    ''' </summary>
    ''' <param name="Filtro">Filtro que permitirá obtener los datos de la Configuración General</param>
    ''' <returns>Objeto CLS_ConfigGeneralInfo cargado con los datos de la Configuración General</returns>
    Public Function GetEntityObject(ByVal Filtro As String) As CLS_ConfigGeneralInfo
        Try
            Dim TableName As String = GetHeaderTableName(BookName, CONFIG.SystemConnectionString)
            ' The caller's filter is appended verbatim after "num_doc > 0 and", so it must be a
            ' complete SQL boolean expression on the table's columns. Filtro "NomEmpresa = 'X'"
            ' gives "Select * from <table> where num_doc > 0 and NomEmpresa = 'X'". Rows with
            ' num_doc 0 or below are never returned, and an empty filter leaves a trailing "and"
            ' that the server rejects, which lands in the Catch.
            Dim SQL As String = String.Format("Select * from {0} where num_doc > {1} and {2}", TableName, "0", Filtro)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(SQL, CONFIG.SystemConnectionString)

            Dim Entity As New CLS_ConfigGeneralInfo

            ' When the filter matches several rows, only the first returned row is copied. The
            ' SELECT has no ORDER BY, so which row comes first is up to the server.
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                With Entity
                    .Id = IIf(IsDBNull(dt.Rows(0)("Num_Doc")), 0, dt.Rows(0)("Num_Doc"))
                    .NomEmpresa = IIf(IsDBNull(dt.Rows(0)("NomEmpresa")), "", dt.Rows(0)("NomEmpresa"))
                    .ProvAjuste = IIf(IsDBNull(dt.Rows(0)("ProvAjuste")), "", dt.Rows(0)("ProvAjuste"))
                    .DeptoAjustes = IIf(IsDBNull(dt.Rows(0)("DeptoAjustes")), "", dt.Rows(0)("DeptoAjustes"))
                    .ID_OC = IIf(IsDBNull(dt.Rows(0)("ID_OC")), "", dt.Rows(0)("ID_OC"))
                    .ID_SUR = IIf(IsDBNull(dt.Rows(0)("ID_SUR")), "", dt.Rows(0)("ID_SUR"))
                    .ID_REQ = IIf(IsDBNull(dt.Rows(0)("ID_REQ")), "", dt.Rows(0)("ID_REQ"))
                    .ID_RA = IIf(IsDBNull(dt.Rows(0)("ID_RA")), "", dt.Rows(0)("ID_RA"))
                    .ID_RC = IIf(IsDBNull(dt.Rows(0)("ID_RC")), "", dt.Rows(0)("ID_RC"))
                    .PorcTolerancia = IIf(IsDBNull(dt.Rows(0)("PorcTolerancia")), 0, dt.Rows(0)("PorcTolerancia"))
                    .NombreProveedor = IIf(IsDBNull(dt.Rows(0)("NombreProveedor")), "", dt.Rows(0)("NombreProveedor"))
                    .NombreDepto = IIf(IsDBNull(dt.Rows(0)("NombreDepto")), "", dt.Rows(0)("NombreDepto"))
                    .fhaSistema = IIf(IsDBNull(dt.Rows(0)("fhaSistema")), Now, dt.Rows(0)("fhaSistema"))
                    .TopeDePrecios = IIf(IsDBNull(dt.Rows(0)("TopeDePrecios")), "", dt.Rows(0)("TopeDePrecios"))
                    .Contabilizar = IIf(IsDBNull(dt.Rows(0)("Contabilizar")), "", dt.Rows(0)("Contabilizar"))
                    .PreciosConFecha = IIf(IsDBNull(dt.Rows(0)("PreciosConFecha")), "", dt.Rows(0)("PreciosConFecha"))

                    .ID_OCS = IIf(IsDBNull(dt.Rows(0)("ID_OCS")), "", dt.Rows(0)("ID_OCS"))
                    .ID_OCF = IIf(IsDBNull(dt.Rows(0)("ID_OCF")), "", dt.Rows(0)("ID_OCF"))
                    .ID_OCD = IIf(IsDBNull(dt.Rows(0)("ID_OCD")), "", dt.Rows(0)("ID_OCD"))


                End With
            End If

            ' Returns the same default-filled entity as the numeric overload when the filter
            ' matches nothing.
            Return Entity
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function


    ''' <summary>
    ''' Retorna una entidad de Configuración General usando el valor de su identificador único
    ''' </summary>
    ''' <param name="Num_Doc">Identificador único de la Configuración General</param>
    ''' <param name="ConnString">Cadena de conexion de la base de datos</param>
    ''' <returns>Objeto CLS_ConfigGeneralInfo cargado con los datos de la Configuración General</returns>
    Public Function GetEntityObject(ByVal Num_Doc As Integer, ByVal ConnString As String) As CLS_ConfigGeneralInfo
        Try
            ' The caller's connection string is used both to resolve the table name and to run the
            ' query, so pointing it at another database changes both together.
            Dim TableName As String = GetHeaderTableName(BookName, ConnString)
            ' Same numeric match as the system-connection overload; only the connection differs.
            Dim SQL As String = String.Format("Select * from {0} where num_doc = {1}", TableName, Num_Doc)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(SQL, ConnString)

            Dim Entity As New CLS_ConfigGeneralInfo

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                With Entity
                    .Id = IIf(IsDBNull(dt.Rows(0)("Num_Doc")), 0, dt.Rows(0)("Num_Doc"))
                    .NomEmpresa = IIf(IsDBNull(dt.Rows(0)("NomEmpresa")), "", dt.Rows(0)("NomEmpresa"))
                    .ProvAjuste = IIf(IsDBNull(dt.Rows(0)("ProvAjuste")), "", dt.Rows(0)("ProvAjuste"))
                    .DeptoAjustes = IIf(IsDBNull(dt.Rows(0)("DeptoAjustes")), "", dt.Rows(0)("DeptoAjustes"))
                    .ID_OC = IIf(IsDBNull(dt.Rows(0)("ID_OC")), "", dt.Rows(0)("ID_OC"))
                    .ID_SUR = IIf(IsDBNull(dt.Rows(0)("ID_SUR")), "", dt.Rows(0)("ID_SUR"))
                    .ID_REQ = IIf(IsDBNull(dt.Rows(0)("ID_REQ")), "", dt.Rows(0)("ID_REQ"))
                    .ID_RA = IIf(IsDBNull(dt.Rows(0)("ID_RA")), "", dt.Rows(0)("ID_RA"))
                    .ID_RC = IIf(IsDBNull(dt.Rows(0)("ID_RC")), "", dt.Rows(0)("ID_RC"))
                    .PorcTolerancia = IIf(IsDBNull(dt.Rows(0)("PorcTolerancia")), 0, dt.Rows(0)("PorcTolerancia"))
                    .NombreProveedor = IIf(IsDBNull(dt.Rows(0)("NombreProveedor")), "", dt.Rows(0)("NombreProveedor"))
                    .NombreDepto = IIf(IsDBNull(dt.Rows(0)("NombreDepto")), "", dt.Rows(0)("NombreDepto"))
                    .fhaSistema = IIf(IsDBNull(dt.Rows(0)("fhaSistema")), Now, dt.Rows(0)("fhaSistema"))

                    .TopeDePrecios = IIf(IsDBNull(dt.Rows(0)("TopeDePrecios")), "", dt.Rows(0)("TopeDePrecios"))
                    .Contabilizar = IIf(IsDBNull(dt.Rows(0)("Contabilizar")), "", dt.Rows(0)("Contabilizar"))
                    .PreciosConFecha = IIf(IsDBNull(dt.Rows(0)("PreciosConFecha")), "", dt.Rows(0)("PreciosConFecha"))

                    .ID_OCS = IIf(IsDBNull(dt.Rows(0)("ID_OCS")), "", dt.Rows(0)("ID_OCS"))
                    .ID_OCF = IIf(IsDBNull(dt.Rows(0)("ID_OCF")), "", dt.Rows(0)("ID_OCF"))
                    .ID_OCD = IIf(IsDBNull(dt.Rows(0)("ID_OCD")), "", dt.Rows(0)("ID_OCD"))

                End With
            End If

            Return Entity
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Retorna una entidad de Configuración General usando un filtro 
    ''' </summary>
    ''' <param name="Filtro">Filtro que permitirá obtener los datos de la Configuración General</param>
    ''' <param name="ConnString">Cadena de conexion de la base de datos</param>
    ''' <returns>Objeto CLS_ConfigGeneralInfo cargado con los datos de la Configuración General</returns>
    Public Function GetEntityObject(ByVal Filtro As String, ByVal ConnString As String) As CLS_ConfigGeneralInfo
        Try
            Dim TableName As String = GetHeaderTableName(BookName, ConnString)
            ' The filter text is spliced in unchanged, with the same num_doc > 0 guard as the
            ' system-connection filter overload.
            Dim SQL As String = String.Format("Select * from {0} where num_doc > {1} and {2}", TableName, "0", Filtro)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(SQL, ConnString)

            Dim Entity As New CLS_ConfigGeneralInfo

            ' The nineteen columns mapped here are the same as in the other three read overloads,
            ' in the same order; a column added or renamed must be changed in all four.
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                With Entity
                    .Id = IIf(IsDBNull(dt.Rows(0)("Num_Doc")), 0, dt.Rows(0)("Num_Doc"))
                    .NomEmpresa = IIf(IsDBNull(dt.Rows(0)("NomEmpresa")), "", dt.Rows(0)("NomEmpresa"))
                    .ProvAjuste = IIf(IsDBNull(dt.Rows(0)("ProvAjuste")), "", dt.Rows(0)("ProvAjuste"))
                    .DeptoAjustes = IIf(IsDBNull(dt.Rows(0)("DeptoAjustes")), "", dt.Rows(0)("DeptoAjustes"))
                    .ID_OC = IIf(IsDBNull(dt.Rows(0)("ID_OC")), "", dt.Rows(0)("ID_OC"))
                    .ID_SUR = IIf(IsDBNull(dt.Rows(0)("ID_SUR")), "", dt.Rows(0)("ID_SUR"))
                    .ID_REQ = IIf(IsDBNull(dt.Rows(0)("ID_REQ")), "", dt.Rows(0)("ID_REQ"))
                    .ID_RA = IIf(IsDBNull(dt.Rows(0)("ID_RA")), "", dt.Rows(0)("ID_RA"))
                    .ID_RC = IIf(IsDBNull(dt.Rows(0)("ID_RC")), "", dt.Rows(0)("ID_RC"))
                    .PorcTolerancia = IIf(IsDBNull(dt.Rows(0)("PorcTolerancia")), 0, dt.Rows(0)("PorcTolerancia"))
                    .NombreProveedor = IIf(IsDBNull(dt.Rows(0)("NombreProveedor")), "", dt.Rows(0)("NombreProveedor"))
                    .NombreDepto = IIf(IsDBNull(dt.Rows(0)("NombreDepto")), "", dt.Rows(0)("NombreDepto"))
                    .fhaSistema = IIf(IsDBNull(dt.Rows(0)("fhaSistema")), Now, dt.Rows(0)("fhaSistema"))
                    .TopeDePrecios = IIf(IsDBNull(dt.Rows(0)("TopeDePrecios")), "", dt.Rows(0)("TopeDePrecios"))
                    .Contabilizar = IIf(IsDBNull(dt.Rows(0)("Contabilizar")), "", dt.Rows(0)("Contabilizar"))
                    .PreciosConFecha = IIf(IsDBNull(dt.Rows(0)("PreciosConFecha")), "", dt.Rows(0)("PreciosConFecha"))

                    .ID_OCS = IIf(IsDBNull(dt.Rows(0)("ID_OCS")), "", dt.Rows(0)("ID_OCS"))
                    .ID_OCF = IIf(IsDBNull(dt.Rows(0)("ID_OCF")), "", dt.Rows(0)("ID_OCF"))
                    .ID_OCD = IIf(IsDBNull(dt.Rows(0)("ID_OCD")), "", dt.Rows(0)("ID_OCD"))

                End With
            End If

            ' As in the other overloads, the caller gets a default-filled object rather than
            ' Nothing when no row passes the filter.
            Return Entity
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function


    ''' <summary>
    ''' Inserta un nuevo registro de Configuración General 
    ''' </summary>
    ''' <param name="EntityObject">Objeto a insertar</param>
    ''' <returns>Numero de Documento del objeto insertado</returns>
    Public Function Insert(ByVal EntityObject As CLS_ConfigGeneralInfo) As Integer
        Try
            ' A Nothing entity goes to the Throw below, which is caught by this method's own
            ' Catch. The caller therefore sees "CLS_ConfigGeneralInfo.Insert: No recibí el
            ' parámetro de Config General.".
            If Not EntityObject Is Nothing Then
                With EntityObject
                    ' Each entry pairs a column name with the entity value and a FieldType tag;
                    ' the names are the same column names the read methods map from.
                    Dim lista As New List(Of CLS_FieldValues)

                    With EntityObject
                        ' Num_Doc is not in the list, so the entity's Id plays no part in an
                        ' insert; the method returns whatever InsertinBook returns.
                        lista.Add(New CLS_FieldValues("NomEmpresa", .NomEmpresa, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ProvAjuste", .ProvAjuste, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("DeptoAjustes", .DeptoAjustes, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OC", .ID_OC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_REQ", .ID_REQ, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RA", .ID_RA, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RC", .ID_RC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_SUR", .ID_SUR, FieldType.FieldTypeChar))
                        ' PorcTolerancia is the only value tagged FieldTypeNumber and fhaSistema
                        ' the only one tagged FieldTypeDate; every other column in this list is
                        ' tagged FieldTypeChar.
                        lista.Add(New CLS_FieldValues("PorcTolerancia", .PorcTolerancia, FieldType.FieldTypeNumber))
                        lista.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("NombreDepto", .NombreDepto, FieldType.FieldTypeChar))
                        ' fhaSistema is sent as whatever the entity holds; for an entity read from
                        ' a row with a null date, that is the Now captured during the read.
                        lista.Add(New CLS_FieldValues("fhaSistema", .fhaSistema, FieldType.FieldTypeDate))
                        lista.Add(New CLS_FieldValues("TopeDePrecios", .TopeDePrecios, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("Contabilizar", .Contabilizar, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("PreciosConFecha", .PreciosConFecha, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCS", .ID_OCS, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCF", .ID_OCF, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCD", .ID_OCD, FieldType.FieldTypeChar))
                    End With

                    ' The third argument is Nothing in this call and in every other write call in
                    ' the class, and the system connection string selects the database.
                    Return InsertinBook(BookName, lista, Nothing, CONFIG.SystemConnectionString)

                End With
            Else
                ' Thrown inside the Try, so it is caught below and reaches the caller with the
                ' method prefix added.
                Throw New Exception("No recibí el parámetro de Config General.")
            End If
        Catch ex As Exception
            ' Failures from InsertinBook and the null-entity case both surface through this one
            ' message format and console line.
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.Insert: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Inserta un nuevo registro de Configuración General 
    ''' </summary>
    ''' <param name="EntityObject">Objeto a insertar</param>
    ''' <param name="ConnString">Cadena de conexion de la base de datos</param>
    ''' <returns>Numero de Documento del objeto insertado</returns>
    Public Function Insert(ByVal EntityObject As CLS_ConfigGeneralInfo, ByVal ConnString As String) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    ' Builds the same eighteen entries in the same order as the system-connection
                    ' Insert, so a column change must be made in both overloads and in the read
                    ' mappings.
                    Dim lista As New List(Of CLS_FieldValues)

                    With EntityObject
                        lista.Add(New CLS_FieldValues("NomEmpresa", .NomEmpresa, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ProvAjuste", .ProvAjuste, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("DeptoAjustes", .DeptoAjustes, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OC", .ID_OC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_REQ", .ID_REQ, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RA", .ID_RA, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RC", .ID_RC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_SUR", .ID_SUR, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("PorcTolerancia", .PorcTolerancia, FieldType.FieldTypeNumber))
                        lista.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("NombreDepto", .NombreDepto, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("fhaSistema", .fhaSistema, FieldType.FieldTypeDate))
                        lista.Add(New CLS_FieldValues("TopeDePrecios", .TopeDePrecios, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("Contabilizar", .Contabilizar, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("PreciosConFecha", .PreciosConFecha, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCS", .ID_OCS, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCF", .ID_OCF, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCD", .ID_OCD, FieldType.FieldTypeChar))


                    End With

                    ' Same call as the other Insert, with the caller's connection string instead
                    ' of the system one.
                    Return InsertinBook(BookName, lista, Nothing, ConnString)

                End With
            Else
                Throw New Exception("No recibí el parámetro de Config General.")
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.Insert: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Actualiza los datos de la Configuración General 
    ''' </summary>
    ''' <param name="EntityObject">Objeto que contiene los datos de la Configuración General a actualizar</param>
    ''' <returns>Numero de Documento del objeto actualizado</returns>
    Public Function Update(ByVal EntityObject As CLS_ConfigGeneralInfo) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim lista As New List(Of CLS_FieldValues)

                    With EntityObject
                        ' Unlike Insert, the list starts with Num_Doc taken from Id. Id is also
                        ' passed separately to UpdateinBook as the record key.
                        lista.Add(New CLS_FieldValues("Num_Doc", .Id, FieldType.FieldTypeNumber))
                        lista.Add(New CLS_FieldValues("NomEmpresa", .NomEmpresa, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ProvAjuste", .ProvAjuste, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("DeptoAjustes", .DeptoAjustes, FieldType.FieldTypeChar))

                        lista.Add(New CLS_FieldValues("ID_OC", .ID_OC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_REQ", .ID_REQ, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RA", .ID_RA, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RC", .ID_RC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_SUR", .ID_SUR, FieldType.FieldTypeChar))

                        lista.Add(New CLS_FieldValues("PorcTolerancia", .PorcTolerancia, FieldType.FieldTypeNumber))
                        lista.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("NombreDepto", .NombreDepto, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("fhaSistema", .fhaSistema, FieldType.FieldTypeDate))
                        lista.Add(New CLS_FieldValues("TopeDePrecios", .TopeDePrecios, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("Contabilizar", .Contabilizar, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("PreciosConFecha", .PreciosConFecha, FieldType.FieldTypeChar))

                        lista.Add(New CLS_FieldValues("ID_OCS", .ID_OCS, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCF", .ID_OCF, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCD", .ID_OCD, FieldType.FieldTypeChar))
                    End With

                    ' The list always holds all nineteen columns, whichever properties the caller
                    ' changed. An entity read by GetEntityObject has its nulls replaced by
                    ' defaults, so passing it back sends those defaults (empty strings, 0, the
                    ' read time) rather than nulls.
                    Return UpdateinBook(BookName, lista, Nothing, .Id, CONFIG.SystemConnectionString)

                End With
            Else
                ' Caught below and rethrown with the "CLS_ConfigGeneralInfo.Update: " prefix, like
                ' any other failure in this method.
                Throw New Exception("No recibí el parámetro de Departamento.")
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.Update: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Actualiza los datos de la Configuración General 
    ''' </summary>
    ''' <param name="EntityObject">Objeto que contiene los datos de la Configuración General a actualizar</param>
    ''' <param name="ConnString">Cadena de conexion de la base de datos</param>
    ''' <returns>Numero de Documento del objeto actualizado</returns>
    Public Function Update(ByVal EntityObject As CLS_ConfigGeneralInfo, ByVal ConnString As String) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim lista As New List(Of CLS_FieldValues)

                    With EntityObject
                        ' Same nineteen entries as the system-connection Update, with Num_Doc
                        ' first and the remaining columns in the same order.
                        lista.Add(New CLS_FieldValues("Num_Doc", .Id, FieldType.FieldTypeNumber))
                        lista.Add(New CLS_FieldValues("NomEmpresa", .NomEmpresa, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ProvAjuste", .ProvAjuste, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("DeptoAjustes", .DeptoAjustes, FieldType.FieldTypeChar))

                        lista.Add(New CLS_FieldValues("ID_OC", .ID_OC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_REQ", .ID_REQ, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RA", .ID_RA, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_RC", .ID_RC, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_SUR", .ID_SUR, FieldType.FieldTypeChar))

                        lista.Add(New CLS_FieldValues("PorcTolerancia", .PorcTolerancia, FieldType.FieldTypeNumber))
                        lista.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("NombreDepto", .NombreDepto, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("fhaSistema", .fhaSistema, FieldType.FieldTypeDate))

                        lista.Add(New CLS_FieldValues("TopeDePrecios", .TopeDePrecios, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("Contabilizar", .Contabilizar, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("PreciosConFecha", .PreciosConFecha, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCS", .ID_OCS, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCF", .ID_OCF, FieldType.FieldTypeChar))
                        lista.Add(New CLS_FieldValues("ID_OCD", .ID_OCD, FieldType.FieldTypeChar))

                    End With

                    ' Id is passed both inside the list and as the record key, and the caller's
                    ' connection string takes the place of the system one.
                    Return UpdateinBook(BookName, lista, Nothing, .Id, ConnString)

                End With
            Else
                Throw New Exception("No recibí el parámetro de Departamento.")
            End If
        Catch ex As Exception
            ' Errors raised by UpdateinBook on the caller's connection come out with the same
            ' prefixed message and console line as the other Update overload.
            Dim msg As String = String.Format("CLS_ConfigGeneralInfo.Update: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

   
End Class
End Namespace
