Imports System.Data
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

''' <summary>
''' Maps the company record kept in the book named by m_BookNamePrefix; every method here
''' resolves that same book, so reads and writes address the same table.
''' </summary>
Public Class CLS_CompaniaDAO
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Prefijo del nombre del libro con la información de la compañía.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const m_BookNamePrefix As String = "eFact_CompanyInfo"


    ''' <summary>
    ''' Obtiene la información de la compañía; emisor de las facturas. 
    ''' </summary>
    ''' <returns>Entity object con la información fiscal de la compañía.</returns>
    ''' <remarks></remarks>
    Public Function GetCompaniaInfo() As CLS_CompaniaInfo

        Dim compania_DataTable As DataTable
        Dim compania_DataRow As DataRow
        Dim compania_EntityObject As CLS_CompaniaInfo = Nothing

        Try
            compania_DataTable = Me.GetCompaniaInfoAsTable()

            ' With no table or no row with num_doc > 0, the entity stays Nothing, so callers
            ' must handle a Nothing result.
            If compania_DataTable IsNot Nothing AndAlso compania_DataTable.Rows.Count > 0 Then
                ' Only the first row is mapped; the query has no ORDER BY, so if several rows
                ' qualify, the database decides which comes first.
                compania_DataRow = compania_DataTable.Rows(0)
                compania_EntityObject = New CLS_CompaniaInfo

                ' The Id is the row's num_doc; Update later passes it back as CLng(Id) to pick
                ' the record, so it must come from this column.
                compania_EntityObject.Id = CInt(compania_DataRow.Item("num_doc"))
                compania_EntityObject.Rfc = compania_DataRow.Item("rfc").ToString
                compania_EntityObject.RazonSocial = compania_DataRow.Item("razonSocial").ToString
                compania_EntityObject.DomicilioFical.Calle = compania_DataRow.Item("calle").ToString
                compania_EntityObject.DomicilioFical.noExterior = compania_DataRow.Item("noExterior").ToString
                compania_EntityObject.DomicilioFical.noInterior = compania_DataRow.Item("noInterior").ToString
                compania_EntityObject.DomicilioFical.Colonia = compania_DataRow.Item("colonia").ToString
                compania_EntityObject.DomicilioFical.Localidad = compania_DataRow.Item("localidad").ToString
                compania_EntityObject.DomicilioFical.Municipio = compania_DataRow.Item("municipio").ToString
                compania_EntityObject.DomicilioFical.Estado = compania_DataRow.Item("estado").ToString
                compania_EntityObject.DomicilioFical.Pais = compania_DataRow.Item("pais").ToString
                compania_EntityObject.DomicilioFical.CodigoPostal = compania_DataRow.Item("codigoPostal").ToString
                compania_EntityObject.DomicilioFical.Referencia = compania_DataRow.Item("referencia").ToString
                compania_EntityObject.Telefono = compania_DataRow.Item("telefono").ToString
            End If

            Return compania_EntityObject

        Catch ex As Exception
            ' Callers receive a plain Exception whose message is prefixed with the method
            ' name; only the original message is kept, not the inner exception.
            Throw New Exception(String.Format("CLS_CompaniaDAO.GetCompaniaInfo: {0}", ex.Message))

        End Try

    End Function

    ''' <summary>
    ''' Obtiene la información de la compañía; emisor de las facturas. Esta información es 
    ''' obtenida del generador de facturas electrónicas; sin embargo el responsable del 
    ''' modulo de contabilidad es necesario que cree los dos registros necesarios para poder
    ''' habilitar a los sistemas en la emisión de las facturas electrónicas.
    ''' </summary>
    ''' <returns>DataTable con la información fiscal de la compañía.</returns>
    ''' <remarks></remarks>
    Public Function GetCompaniaInfoAsTable() As DataTable

        Try
            Dim sql As String
            Dim nombre_libro_header As String

            Dim maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            nombre_libro_header = maestra.GetHeaderTableName(m_BookNamePrefix)

            ' The num_doc > 0 filter skips rows whose document number is zero or negative;
            ' GetDocumentNumber applies the same filter.
            sql = String.Format("select * from {0} where (num_doc>0);", nombre_libro_header)
            Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, Me.ConnectionString)

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Obtiene un DataTable con la información de la tabla que contienen la información
    ''' fiscal de la compañía.
    ''' </summary>
    ''' <returns>DataTable representando la tabla de la compañía</returns>
    ''' <remarks></remarks>
    Public Function GetCompaniaTableSchema() As DataTable
        Return Functions.getTableSchema(m_BookNamePrefix)

    End Function

    ''' <summary>
    ''' Obtiene el numero de documento del libro. 
    ''' Al obtener la informacion por el algoritmo comentado en la funcion GetCompaniaInfoAsTable
    ''' son creados dos registros que son necesario un documento.
    ''' </summary>
    ''' <returns>Número de documento del documento maestro</returns>
    ''' <remarks>Número de documento. De no existir el documento, regresa un 0</remarks>
    Public Function GetDocumentNumber() As Integer
        Dim num_doc As Integer

        '// Crear la instancia del componente Libro y obtener el nombre del libro de encabezado
        Dim maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
        Dim nombre_libro_header As String = maestra.GetHeaderTableName(m_BookNamePrefix)

        ' TOP 1 takes a single document number even if several rows qualify.
        Dim sql As String = String.Format("select top 1 num_doc from {0} where num_Doc > 0;", nombre_libro_header)
        Dim valor As Object = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sql, Me.ConnectionString)

        ' ExecuteScalar gives Nothing when no row matches and DBNull for a null column;
        ' IsNumeric is False for both, so num_doc keeps its default 0.
        If valor IsNot Nothing AndAlso IsNumeric(valor) AndAlso CInt(valor) > 0 Then
            num_doc = CInt(valor)

        Else

        End If


        ' 0 means no document exists, matching the documented return.
        Return num_doc
    End Function

    ''' <summary>
    ''' Inserta la información fiscal de la compañía en el libro de configuración.
    ''' La configuración inicial es realizada pidiendo la informacion (la representacion de compania fiscal). 
    ''' en mencionado almacen (Histórico de Facturas) para después presentarla en el portal de facturación 
    ''' electrónica
    ''' </summary>
    ''' <remarks>Id de la compañía.</remarks>
    ''' <returns>Id de la configuración de la la compañía.</returns>
    Public Function Insert(ByVal CompaniaInfo As CLS_CompaniaInfo) As Integer

        Try
            ' num_doc and Id are not sent; only the thirteen text fields are written.
            Dim zFieldValues As New List(Of CLS_FieldValues)

            With CompaniaInfo
                zFieldValues.Add(New CLS_FieldValues("rfc", .Rfc, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("razonSocial", .RazonSocial, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("calle", .DomicilioFical.Calle, FieldType.Texto))
                ' These names differ in case from the "noExterior"/"noInterior" read in
                ' GetCompaniaInfo; the DataRow lookup there ignores case when the name is
                ' unambiguous.
                zFieldValues.Add(New CLS_FieldValues("NoExterior", .DomicilioFical.noExterior, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("NoInterior", .DomicilioFical.noInterior, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("colonia", .DomicilioFical.Colonia, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("localidad", .DomicilioFical.Localidad, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("municipio", .DomicilioFical.Municipio, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("estado", .DomicilioFical.Estado, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("pais", .DomicilioFical.Pais, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("codigoPostal", .DomicilioFical.CodigoPostal, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("referencia", .DomicilioFical.Referencia, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("telefono", .Telefono, FieldType.Texto))
            End With

            Return Functions.InsertinBook(m_BookNamePrefix, zFieldValues, Nothing)


        Catch ex As Exception
            Throw ex

        End Try


    End Function


    ''' <summary>
    ''' Actualiza la información fiscal de la compañía, la cual es obtenida del generador de facturas 
    ''' electrónicas almacenándola en el libro creado por el responable del modulo de contabilidad.
    ''' Es utilizado para guardar la información, ésta estando dentro de un Commit o RollBack.
    ''' </summary>
    ''' <returns>Número de registros de la cuenta que fueron actualizados</returns>
    ''' <remarks></remarks>
    Public Function Update(ByVal CompaniaInfo As CLS_CompaniaInfo) As Integer
        Try

            ' This list must stay the same as the one in Insert, or inserted and updated
            ' records will hold different columns.
            Dim zFieldValues As New List(Of CLS_FieldValues)

            With CompaniaInfo
                zFieldValues.Add(New CLS_FieldValues("rfc", .Rfc, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("razonSocial", .RazonSocial, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("calle", .DomicilioFical.Calle, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("NoExterior", .DomicilioFical.noExterior, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("NoInterior", .DomicilioFical.noInterior, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("colonia", .DomicilioFical.Colonia, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("localidad", .DomicilioFical.Localidad, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("municipio", .DomicilioFical.Municipio, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("estado", .DomicilioFical.Estado, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("pais", .DomicilioFical.Pais, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("codigoPostal", .DomicilioFical.CodigoPostal, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("referencia", .DomicilioFical.Referencia, FieldType.Texto))
                zFieldValues.Add(New CLS_FieldValues("telefono", .Telefono, FieldType.Texto))
            End With

            ' The target record is CompaniaInfo.Id, which GetCompaniaInfo fills from num_doc,
            ' so an entity read first from the book carries the right number.
            Return Functions.UpdateinBook(m_BookNamePrefix, zFieldValues, Nothing, CLng(CompaniaInfo.Id))

        Catch ex As Exception
            Throw ex

        End Try

    End Function

End Class
