' Business-layer logic for a purchase-document priority catalogue stored as the eBook
' "COM_Prioridad". It describes that book's structure and entry template and saves or lists
' priority entities through the data layer. It also finds or creates the help, binding and subset
' records tied to the book, and seeds two default priorities. The help, binding and subset methods
' look the book up by BookName first. They return 0 or Nothing until the book is registered, so
' the book structure must exist before they are called.
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Framework.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer
Public Class CLS_PrioridadBAL


#Region "Declarations"
    ''' <summary>
    ''' BookName is the shared key for every lookup here and also builds BindingName and SubSetName,
    ''' giving "Binding-COM_Prioridad" and "SubSet-COM_Prioridad"; changing it means searches no
    ''' longer match records stored under the old names.
    ''' </summary>
    Public Const BookName As String = "COM_Prioridad"
    Public Const BindingName As String = "Binding-" & BookName
    Public Const SubSetName As String = "SubSet-" & BookName
    ''' <summary>
    ''' One data-access instance per business object, used by Save.
    ''' </summary>
    Dim m_EntityObjectDAL As New CLS_PrioridadDAL
    Public Const TemplateVersion As String = "4.0.5.6"
#End Region 'Declarations

#Region "eBook"
    ''' <summary>
    ''' Regresa un conjunto de objetos Template_Field para la construcción del template
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetTemplateFieldCollection() As eBook.BusinessLayer.CLS_Template_Field_Collection
        ' Builds two header-section ("E") fields in tab order Clave (5) then Descripcion (10),
        ' both at X 5, with Descripcion placed 20 units below Clave (Y 25 to 45). The FieldName
        ' values must match the column names written in InsertaRegistrosDefault and
        ' GetHelp_Prioridad.
        Dim list As New eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim tField As eBook.BusinessLayer.CLS_Template_Fields
        'Clave
        tField = New eBook.BusinessLayer.CLS_Template_Fields
        tField = New eBook.BusinessLayer.CLS_Template_Fields
        tField.BaseField = 1
        tField.Coord_X = 5
        tField.Coord_Y = 25
        tField.Description = "Clave"
        tField.FieldName = "Clave"
        tField.FieldType = "TEXTO"
        tField.Hide = False
        tField.isMandatory = True
        ' Both fields accept up to 50 characters and both are mandatory.
        tField.Length = 50
        tField.Letter = ""
        tField.Read_Only = False
        tField.SectionType = "E"c
        tField.TabIndex = 5
        tField.Width = 112
        list.Add(tField)
        'Descripcion
        tField = New eBook.BusinessLayer.CLS_Template_Fields
        tField.BaseField = 2
        tField.Coord_X = 5
        tField.Coord_Y = 45
        tField.Description = "Descripción"
        tField.FieldName = "Descripcion"
        tField.FieldType = "TEXTO"
        tField.Hide = False
        tField.isMandatory = True
        tField.Length = 50
        tField.Letter = ""
        tField.Read_Only = False
        tField.SectionType = "E"c
        tField.TabIndex = 10
        tField.Width = 400
        list.Add(tField)


        Return list
    End Function

    ''' <summary>
    ''' Regresa la estructura del Book con su template
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetBookStructure(ByVal AssemblyName As String) As eBook.BusinessLayer.CLS_BookStructure
        ' Pairs the book metadata with the template built by GetTemplateFieldCollection, which
        ' supplies the header and detail table names. Any failure is rethrown with the method name
        ' prefixed and the original exception kept as the inner exception.
        Dim rValue As eBook.BusinessLayer.CLS_BookStructure = Nothing
        Try
            Dim bookInfo As New eBook.EntityObjects.CLS_BookInfo
            With bookInfo
                .Description = "Prioridades de Documento de Compras"
                .HeaderTableName = "COM_PrioridadENC"
                .DetailTableName = "COM_PrioridadDET"
                .Name = BookName
            End With

            Dim tplInfo As New eBook.BusinessLayer.CLS_Template
            With tplInfo
                .Description = "Prioridades de Documento de Compras"
                .Fields = GetTemplateFieldCollection()
            End With
            rValue = New eBook.BusinessLayer.CLS_BookStructure(AssemblyName, bookInfo, "Book para la captura de las Prioridades de los Documentos de Compras.", tplInfo)
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_PrioridadBAL.GetBookStructure: {0}", ex.Message)
            Throw New Exception(msg, ex)
        End Try
        Return rValue
    End Function

#End Region

#Region "DB"

    ''' <summary>
    ''' Chooses between insert and update by Id. Id 0 means a new record, and the DAL insert
    ''' supplies the new Id. Any other Id is updated and returned unchanged, so an entity with Id 9
    ''' returns 9.
    ''' </summary>
    Public Function Save(ByVal EntityObject As CLS_PrioridadInfo) As Integer
        Dim rValue As Integer = 0
        Try
            If EntityObject IsNot Nothing Then
                With EntityObject
                    If .Id = 0 Then
                        rValue = m_EntityObjectDAL.Insert(EntityObject)
                    Else
                        m_EntityObjectDAL.Update(EntityObject)
                        rValue = .Id
                    End If
                End With
                Return rValue
            Else
                ' A Nothing entity lands in this method's own Catch, so callers see
                ' "CLS_PrioridadBAL.Save: No recibí el parámetro correcto..." after it is printed
                ' to the console.
                Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
            End If
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_PrioridadBAL.Save: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    Public Function GetPrioridad() As List(Of CLS_PrioridadInfo)
        Try
            ' This query uses its own local DAL instance rather than the class field.
            Dim m_EntityObjectDAL As CLS_PrioridadDAL = New CLS_PrioridadDAL()
            Return m_EntityObjectDAL.GetPrioridad()
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_PrioridadBAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function


    ''' <summary>
    ''' Returns the Id of the help record for this book, creating it on first use. If the book is
    ''' missing or has Id 0, it returns 0 without touching help records.
    ''' </summary>
    Public Function GetHelp_Prioridad() As Integer
        Try
            Dim BookInfo = New CLS_Book().GetBook(BookName)
            If BookInfo IsNot Nothing AndAlso BookInfo.Id > 0 Then
                Dim tabestInfo As New CLS_TabEstInfo
                Dim tabestBSL As New CLS_HELP
                ' The search matches on the description only, for example "AYUDA-COM_Prioridad".
                tabestInfo.Description = String.Format("AYUDA-{0}", BookName)
                Dim results As List(Of CLS_TabEstInfo) = tabestBSL.FindBy(tabestInfo)
                If results IsNot Nothing AndAlso results.Count > 0 Then
                    '  [Si hay resultado, regreso el Id correspondiente]
                    Return results(0).Id
                Else
                    '  [Si NO hay resultado entonces creo el registro y regreso el Id de este nuevo registro]
                    With tabestInfo
                        ' The same search object is then filled out as the new record, listing the
                        ' Clave and Descripcion columns with matching headers.
                        .Field1 = "Clave"
                        .Field2 = "Descripcion"
                        .Header1 = "Clave"
                        .Header2 = "Descripcion"
                        .TableName = BookInfo.HeaderTableName
                        ' The code carries the book Id, so a book with Id 12 produces "AF4-12".
                        .Code = "AF4-" & BookInfo.Id.ToString
                        .Status = CLS_TabEstInfo.eStatus.Active
                    End With
                    Return tabestBSL.Save(tabestInfo)
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds or inserts the binding record for one field of this book and returns its Id, or 0 when
    ''' the book Id cannot be resolved.
    ''' </summary>
    Function GetBinding(ByVal FieldName As String, ByVal FieldDescription As String) As Integer
        Dim tabestInfo As New CLS_TabEstInfo
        Dim tabestDAL As New CLS_TAB_EST

        Try
            '   [Creo la instancia de datos para buscar al Book]
            Dim regCapDAL As New CLS_Conf_Bloq
            Dim BookId As Integer = regCapDAL.GetBookId(BookName)
            If BookId > 0 Then
                Dim maestraLDA As New CLS_MAESTRA
                With tabestInfo
                    ' The code combines book Id and field, so book 7 with field "Clave" gives
                    ' "7-Clave". Each field therefore gets its own binding record.
                    .Code = String.Format("{0}-{1}", BookId, FieldName)
                    .Description = BindingName
                    .TableName = maestraLDA.GetHeaderTableName(BookName)
                    .Field1 = FieldName
                    .Header1 = FieldDescription
                End With
                ' The search uses the fully populated object, and the insert below stores that
                ' same object.
                Dim results As List(Of CLS_TabEstInfo) = tabestDAL.FindBy(tabestInfo)
                If results IsNot Nothing AndAlso results.Count > 0 Then
                    '  [Si hay resultado, regreso el Id correspondiente]
                    Return results(0).Id
                Else
                    '  [Si NO hay resultado entonces creo el registro y regreso el Id de este nuevo registro]
                    Return tabestDAL.Insert(tabestInfo)
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored subset configuration named SubSetName, or builds and saves a default one
    ''' when none exists. Returns Nothing when neither the subset nor the book is found.
    ''' </summary>
    Public Function GetOrCreateDefaultSubset() As CLS_SubsetInfo
        Dim rValue As CLS_SubsetInfo = Nothing
        Dim subsetBLL As New CLS_SubSet
        '   [Obtiene la configuracion del SubSet]
        Dim subsetInfo As CLS_SubsetInfo = subsetBLL.GetSubSetConfiguration(SubSetName)

        '   [Si existe el subset entonces regrese la configuración]
        If subsetInfo IsNot Nothing Then
            rValue = subsetInfo
        Else
            '   [si NO existe, Crear los registros de configuracion para el SubSet]

            '   [Se declara la instancia a Datos]
            Dim bookBSL As New CLS_Book
            '   [Se buca la información del libro por su nombre]
            Dim BookId As Integer = bookBSL.GetId(BookName)

            '   [Si se optuvo un resultado entonces:]
            If BookId > 0 Then
                subsetInfo = New CLS_SubsetInfo
                With subsetInfo
                    ' The default view shows existing rows as read-only, disallows new rows and
                    ' enables the Excel and preview buttons but not email.
                    .AllowEdit = True
                    .AllowNew = False
                    .ReadOnly = True
                    .Code = SubSetName
                    .DisplayEmailButton = False
                    .DisplayExcelButton = True
                    .DisplayPreviewButton = True
                    .SourceId = BookId
                    .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book
                    .Title = "Todos las Prioridades"
                End With
                '   [Cree la configuracion]
                subsetInfo.Id = subsetBLL.Save(subsetInfo)
                rValue = subsetInfo
            Else
                '   [Si NO se obtuvo un resultado entonces:]
            End If
        End If
        Return rValue
    End Function

    Public Sub InsertaRegistrosDefault()
        Try
            ' Loads the book's data filtered by "num_doc > 0", and the emptiness check below
            ' relies on that filter.
            Dim ds As New eBook.BusinessLayer.CLS_BookDataset(BookName, "num_doc > 0")
            If ds.HeaderTable IsNot Nothing Then
                ' Seeding happens only when no rows come back, so repeated calls do not add
                ' duplicate N or E priorities.
                If ds.HeaderTable.Rows.Count = 0 Then
                    Dim dr As DataRow
                    dr = ds.HeaderTable.NewRow
                    ' Column names must match the template FieldName values Clave and Descripcion.
                    dr("Clave") = "N"
                    dr("Descripcion") = "NORMAL"
                    ds.HeaderTable.Rows.Add(dr)

                    dr = ds.HeaderTable.NewRow
                    dr("Clave") = "E"
                    dr("Descripcion") = "ESPECIAL"
                    ds.HeaderTable.Rows.Add(dr)

                    ' Both new rows are persisted together in a single Update after they are added
                    ' to the header table.
                    ds.Update()
                Else
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
End Namespace
