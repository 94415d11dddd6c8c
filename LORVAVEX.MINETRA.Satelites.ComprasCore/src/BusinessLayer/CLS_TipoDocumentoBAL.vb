' Defines a document-type catalog for the purchasing module on the eBook framework.
' GetTemplateFieldCollection builds the header-section field layout, and GetBookStructure combines
' it with the table names into a book definition. Once the book exists under BookName,
' AyudaTipoDocumento, GetHelp_TipoDocumento, GetOrCreateDefaultSubset and GetFilter_TipoDocumento
' look it up and attach help lists, a lookup help, a default subset and a status filter. Most of
' these create a record only when a search finds none. Save, GetEntityObject and GetTipoDocumento
' pass records to the data-layer class, and InsertaRegistrosDefault seeds eight document types
' into an empty header table.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects


Namespace BusinessLayer


    ''' <summary>
    ''' The constants below are the shared keys: BookName is used for every book lookup, and
    ''' SubSetName both finds and names the default subset.
    ''' </summary>
    Public Class CLS_TipoDocumentoBAL


#Region "Constantes"

        ''' <summary>
        ''' Nombre del Book al que está ligado este EntityObject
        ''' </summary>
        Public Const BookName As String = "COM_TipoDocumento"

        ''' <summary>
        ''' Nombre del BindingName que usa este EntityObject
        ''' </summary>
        Public Const BindingName As String = "Binding-COM_TipoDocumento"

        ''' <summary>
        ''' Nombre del Subset por omisión que usa este EntityObject
        ''' </summary>
        Public Const SubSetName As String = "SubSet-COM_TipoDocumento"

        ''' <summary>
        ''' Versión del "Template" con el que se desarrolló esta clase. 
        ''' Si se hacen cambios significativos a la Clase, esto debe reflejarse aquí.
        ''' </summary>
        Public Const TemplateVersion As String = "4.0.5.6"
#End Region

#Region "Variables privadas"

        ''' <summary>
        ''' Only Save uses this instance-level data-layer object; GetEntityObject and
        ''' GetTipoDocumento create a fresh one on each call instead.
        ''' </summary>
        Private m_EntityObjectDAL As New DataLayer.CLS_TipoDocumentoDAL

#End Region

#Region "Métodos Generador de eBook"

        ''' <summary>
        ''' Método para devolver la colección de campos con la estructura del eBook
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection

            ' Each call returns a new collection of seven header-section ("E") fields. Only
            ' TipodeDocumento is marked Unique, which makes it the catalog key that the help, the
            ' filter and the seed rows rely on.
            Dim fieldCollection As New CLS_Template_Field_Collection

#Region "Section E"
            ' One variable is reused, but each field receives a new instance before its properties
            ' are set, so objects already added to the collection are not overwritten.
            Dim mfield As CLS_Template_Fields


            mfield = New CLS_Template_Fields
            ' seccion E Renglon 1
            mfield = New CLS_Template_Fields
            ' BaseField is set only on the first two fields (1 and 2); the remaining five keep
            ' whatever default the field class gives.
            mfield.BaseField = 1
            mfield.Coord_X = 7
            ' Every field sits at Coord_X 7, and Coord_Y grows by 21 per row: 8, 29, 50, 71, 92,
            ' 113, 134, 155.
            mfield.Coord_Y = 8
            mfield.Description = "Tipo de Documento"
            ' This name is hard-coded again in GetHelp_TipoDocumento, in the filter detail and in
            ' the seed rows, so a rename here must be repeated there.
            mfield.FieldName = "TipodeDocumento"
            ' NUMERO fields set no Length, while every TEXTO field sets one.
            mfield.FieldType = "NUMERO"
            mfield.Hide = False
            mfield.isMandatory = True
            ' Letters A to D go only to the four NUMERO fields (TipodeDocumento, Relacion1,
            ' Relacion2, NextFolio); every TEXTO field gets an empty string.
            mfield.Letter = "A"
            mfield.Read_Only = False
            mfield.SectionType = "E"
            mfield.TabIndex = 5
            mfield.Unique = True
            mfield.Width = 112
            fieldCollection.Add(mfield)

            mfield = New CLS_Template_Fields
            'renglon 1
            mfield.BaseField = 2
            mfield.Coord_X = 7
            mfield.Coord_Y = 29
            mfield.Description = "Nombre"
            mfield.FieldName = "Nombre"
            mfield.FieldType = "TEXTO"
            mfield.Hide = False
            mfield.isMandatory = True
            mfield.Length = 100
            mfield.Letter = ""
            mfield.Read_Only = False
            mfield.SectionType = "E"
            mfield.TabIndex = 10
            mfield.Width = 250
            fieldCollection.Add(mfield)

            'renglon 2
            mfield = New CLS_Template_Fields
            mfield.Coord_X = 7
            mfield.Coord_Y = 50
            mfield.Description = "Modificable"
            ' AyudaTipoDocumento finds this field by name and section "E" and attaches the Yes/No
            ' help. Length 1 fits the single-letter "S" that the seed rows store.
            mfield.FieldName = "Modificable"
            mfield.FieldType = "TEXTO"
            mfield.Hide = False
            mfield.isMandatory = True
            mfield.Length = 1
            mfield.Letter = ""
            mfield.Read_Only = False
            mfield.SectionType = "E"
            mfield.TabIndex = 35
            mfield.Width = 112
            fieldCollection.Add(mfield)


            'renglon 3
            mfield = New CLS_Template_Fields
            mfield.Coord_X = 7
            mfield.Coord_Y = 71
            mfield.Description = "Control de Precios"
            ' AyudaTipoDocumento attaches the price-control help to this field. The seed values
            ' "DP", "PP" and "PE" fit well within the Length of 50.
            mfield.FieldName = "ControldePrecio"
            mfield.FieldType = "TEXTO"
            mfield.Hide = False
            mfield.isMandatory = True
            mfield.Length = 50
            mfield.Letter = ""
            mfield.Read_Only = False
            mfield.SectionType = "E"
            mfield.TabIndex = 40
            mfield.Width = 112
            fieldCollection.Add(mfield)

            'renglon 4
            mfield = New CLS_Template_Fields
            mfield.Coord_X = 7
            mfield.Coord_Y = 92
            mfield.Description = "Relacion 1"
            mfield.Documentation = "Se utiliza para relacionar el documento, si GeneraSalida tomara esta configuración para crear un documento de este tipo"
            mfield.FieldName = "Relacion1"
            mfield.FieldType = "NUMERO"
            mfield.Hide = False
            mfield.isMandatory = False
            mfield.Letter = "B"
            mfield.Read_Only = False
            mfield.SectionType = "E"
            ' ControldePrecio, Relacion1, Relacion2 and NextFolio all use TabIndex 40.
            mfield.TabIndex = 40
            mfield.Width = 112
            fieldCollection.Add(mfield)

            'renglon 5
            mfield = New CLS_Template_Fields
            mfield.Coord_X = 7
            mfield.Coord_Y = 113
            mfield.Description = "Relacion 2"
            mfield.FieldName = "Relacion2"
            mfield.FieldType = "NUMERO"
            mfield.Hide = False
            mfield.isMandatory = False
            mfield.Letter = "C"
            mfield.Read_Only = False
            mfield.SectionType = "E"
            mfield.TabIndex = 40
            mfield.Width = 112
            fieldCollection.Add(mfield)

            'renglon 6
            mfield = New CLS_Template_Fields
            mfield.Coord_X = 7
            mfield.Coord_Y = 134
            mfield.Description = "NextFolio"
            mfield.FieldName = "NextFolio"
            mfield.FieldType = "NUMERO"
            mfield.Hide = False
            mfield.isMandatory = False
            mfield.Letter = "D"
            ' NextFolio is read-only in the form and defaults to "1"; the seed rows also start
            ' every type at "1".
            mfield.Read_Only = True
            mfield.SectionType = "E"
            mfield.TabIndex = 40
            mfield.Width = 112
            mfield.DefaultValue = "1"
            fieldCollection.Add(mfield)

            'renglon 7
            mfield = New CLS_Template_Fields
            mfield.Coord_X = 7
            mfield.Coord_Y = 155
            mfield.Description = "Generar Poliza"
            ' AyudaTipoDocumento looks up this name to attach the Yes/No help; the default "N"
            ' matches the value in every seed row.
            mfield.FieldName = "GeneraPoliza"
            mfield.FieldType = "TEXTO"
            mfield.Hide = False
            mfield.isMandatory = False
            mfield.Letter = ""
            mfield.Read_Only = False
            mfield.SectionType = "E"
            mfield.TabIndex = 45
            mfield.Width = 112
            mfield.DefaultValue = "N"
            fieldCollection.Add(mfield)


#End Region

            Return fieldCollection
        End Function

        ''' <summary>
        ''' AssemblyName is passed through unchanged. Any failure is rethrown with a
        ''' "CLS_TipoDocumentoBAL.GetBookStructure:" prefix, and the original exception is kept as
        ''' the inner exception.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure

            Dim objBookInfo As CLS_BookInfo
            Dim objTemplate As CLS_Template
            Dim result As CLS_BookStructure = Nothing

            Try

                ' Inicializar los objetos de este Collection-Object.
                objBookInfo = New CLS_BookInfo
                With objBookInfo
                    .Description = "Tipo de Documento Inventario"
                    ' GetHelp_TipoDocumento later reads HeaderTableName back from the stored book
                    ' and uses it as the table for the lookup help.
                    .HeaderTableName = "COM_TipoDocumentoENC"
                    .DetailTableName = "COM_TipoDocumentoDET"
                    .Name = BookName
                End With

                'Inicializar el objeto del template por omisión.
                objTemplate = New CLS_Template
                With objTemplate
                    .Description = "Tipo de Documento Inventario"
                    ' The template receives a freshly built field collection each time, so changes
                    ' to GetTemplateFieldCollection flow straight into the book definition.
                    .Fields = GetTemplateFieldCollection()
                End With

                ' Devolver la Definición del Book.
                result = New CLS_BookStructure(AssemblyName, _
                                               objBookInfo, _
                                               "Book para la captura de Tipos de Documentos de Inventarios.", _
                                               objTemplate)

            Catch ex As Exception
                Dim ErrDescription As String = _
                    String.Format("CLS_TipoDocumentoBAL.GetBookStructure: {0}", _
                                  ex.Message)
                Throw New Exception(ErrDescription, ex)
            End Try

            Return result
        End Function
#End Region


        ''' <summary>
        ''' Salva el objeto después de validar si es actualización o insert.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_TipoDocumentoInfo) As Integer

            Dim result As Integer = 0
            Try
                If Not EntityObject Is Nothing Then
                    With EntityObject
                        ' An Id of 0 means a new record, and the result is whatever Insert
                        ' returns. Any other Id triggers Update and returns that same Id; for
                        ' example, Id 12 returns 12.
                        If .Id = 0 Then
                            result = m_EntityObjectDAL.Insert(EntityObject)
                        Else
                            m_EntityObjectDAL.Update(EntityObject)
                            result = .Id
                        End If
                    End With
                Else
                    ' This exception is raised inside the Try, so the caller receives it rewrapped
                    ' with the "CLS_TipoDocumentoBAL.Save:" prefix.
                    Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
                End If

                Return result
            Catch ex As Exception
                Dim ErrDescription As String = _
                    String.Format("CLS_TipoDocumentoBAL.Save: {0}", _
                                  ex.Message)
                Console.WriteLine(ErrDescription)
                ' The new exception carries only the message text; the original exception is not
                ' attached as the inner exception.
                Throw New Exception(ErrDescription)
            End Try

        End Function

        ''' <summary>
        ''' Devuelve un objeto con la información del ID proporcionado.
        ''' </summary>
        Public Function GetEntityObject(ByVal Filtro As String) As CLS_TipoDocumentoInfo
            Try
                Dim objDAL As New DataLayer.CLS_TipoDocumentoDAL
                ' Filtro is passed unchanged to the data layer, which decides how it is
                ' interpreted.
                Return objDAL.GetEntityObject(Filtro)
            Catch ex As Exception
                Dim ErrDescription As String = _
                    String.Format("CLS_TipoDocumentoBAL.GetEntityObject: {0}", _
                                  ex.Message)
                Console.WriteLine(ErrDescription)
                Throw New Exception(ErrDescription)
            End Try

        End Function


        ''' <summary>
        ''' Devuelve un objeto con la información del los tipos de documentos de compras.
        ''' </summary>
        Public Function GetTipoDocumento() As List(Of CLS_TipoDocumentoInfo)
            Try
                Dim objDAL As New DataLayer.CLS_TipoDocumentoDAL
                Return objDAL.GetTiposDocumento()
            Catch ex As Exception
                Dim ErrDescription As String = _
                    String.Format("CLS_TipoDocumentoBAL.GetEntityObject: {0}", _
                                  ex.Message)
                Console.WriteLine(ErrDescription)
                Throw New Exception(ErrDescription)
            End Try
        End Function


        ''' <summary>
        ''' Método para asignar las ayudas a los campos del Book
        ''' </summary>
        Public Sub AyudaTipoDocumento()

            Dim objBookInfo As New CLS_Book
            Dim InfoBook As CLS_BookInfo
            Dim objCPBL As Satelites.InventCore.BusinessLayer.CLS_ControlPrecioBAL
            Dim HelpCP As Integer

            ' InfoBook supplies the TemplateId that limits each field search to this book's
            ' template.
            InfoBook = objBookInfo.GetBook(BookName)

            Try

                ' Defaultear los campos que usan la Ayuda "Sí/No"
                Dim objSiNoBAL As New Satelites.InventCore.BusinessLayer.CLS_SiNoBAL
                ' One Yes/No help Id is fetched once and reused for both Modificable and
                ' GeneraPoliza.
                Dim helpId As Integer = objSiNoBAL.GetHelp_SiNo()
                Dim objField As CLS_Template_Fields
                Dim collection As CLS_Template_Field_Collection


                ' Campo Modificable
                objField = New CLS_Template_Fields
                objField.FieldName = "Modificable"
                objField.SectionType = "E"
                objField.TemplateId = InfoBook.TemplateId
                ' FindBy receives a partially filled field as its criteria (name, section and
                ' template). Only the first match is updated and saved; when nothing matches, the
                ' field is silently left without help.
                collection = CLS_Template_Fields.FindBy(objField)
                If Not collection Is Nothing AndAlso collection.Count > 0 Then
                    objField = collection(0)
                    objField.HelpId = helpId
                    objField.Save()
                End If

                ' Campo GeneraPoliza
                objField = New CLS_Template_Fields
                objField.FieldName = "GeneraPoliza"
                objField.SectionType = "E"
                objField.TemplateId = InfoBook.TemplateId
                collection = CLS_Template_Fields.FindBy(objField)
                If Not collection Is Nothing AndAlso collection.Count > 0 Then
                    objField = collection(0)
                    objField.HelpId = helpId
                    objField.Save()
                End If

                'Control de precio
                objCPBL = New Satelites.InventCore.BusinessLayer.CLS_ControlPrecioBAL
                ' The price-control help comes from a separate business class and applies only to
                ' ControldePrecio.
                HelpCP = objCPBL.GetHelp_ControlPrecio()
                objField = New CLS_Template_Fields
                objField.FieldName = "ControldePrecio"
                objField.SectionType = "E"
                objField.TemplateId = InfoBook.TemplateId
                collection = CLS_Template_Fields.FindBy(objField)
                If Not collection Is Nothing AndAlso collection.Count > 0 Then
                    objField = collection(0)
                    objField.HelpId = HelpCP
                    objField.Save()
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Sub


        ''' <summary>
        ''' creamos la ayuda para este tipo de documento
        ''' </summary>
        Public Function GetHelp_TipoDocumento() As Integer

            Dim objBookInfo As CLS_BookInfo
            Dim objBook As CLS_Book
            Dim result As Integer
            Try

                objBook = New CLS_Book
                ' When the book is not found or its Id is not positive, the method skips
                ' everything and returns 0, the default value of result.
                objBookInfo = objBook.GetBook(BookName)
                If Not objBookInfo Is Nothing AndAlso objBookInfo.Id > 0 Then


                    Dim objAyuda As New CLS_TabEstInfo
                    Dim objAyudaBAL As New CLS_HELP
                    Dim Collection As List(Of CLS_TabEstInfo)

                    ' The description "AYUDA-COM_TipoDocumento" is the lookup key, and the same
                    ' object is saved when nothing is found. The stored help therefore carries
                    ' that description, and a later lookup returns its Id instead of building
                    ' another.
                    objAyuda.Description = String.Format("AYUDA-{0}", BookName)
                    Collection = objAyudaBAL.FindBy(objAyuda)
                    If Not Collection Is Nothing AndAlso Collection.Count > 0 Then
                        result = Collection(0).Id
                    Else
                        ' The help shows two columns, TipodeDocumento and Nombre, which must match
                        ' field names in the header table.
                        objAyuda.Field1 = "TipodeDocumento"
                        objAyuda.Field2 = "Nombre"
                        objAyuda.Header1 = "TipodeDocumento"
                        objAyuda.Header2 = "Nombre"
                        objAyuda.TableName = objBookInfo.HeaderTableName
                        ' The code joins a fixed prefix with the book Id; for example, book Id 15
                        ' gives "AF4-15".
                        objAyuda.Code = "AF4-" & objBookInfo.Id.ToString
                        objAyuda.Status = CLS_TabEstInfo.eStatus.Activo
                        result = objAyudaBAL.Save(objAyuda)

                    End If

                End If

                Return result
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Funcion que devuelve una instancia de Subset para este Objeto.
        ''' </summary>
        Public Function GetOrCreateDefaultSubset() As CLS_SubsetInfo

            Dim result As CLS_SubsetInfo = Nothing
            Dim objBAL As New CLS_SubSet
            Dim objInfo As CLS_SubsetInfo
            Dim objBookBAL As CLS_Book
            Dim bookId As Integer

            ' An existing subset stored under SubSetName is returned as is, without checking or
            ' changing its settings.
            objInfo = objBAL.GetSubSetConfiguration(SubSetName)
            If Not objInfo Is Nothing Then
                ' Devolver el primer Subset encontrado con el 
                ' "Custom Name" que se definió arriba.
                result = objInfo
            Else
                objBookBAL = New CLS_Book
                bookId = objBookBAL.GetId(BookName)
                ' When the book is not registered (Id 0 or less), nothing is created and the
                ' method returns Nothing.
                If bookId > 0 Then
                    ' Se encontró el Id del Book con el "Book Name" que definimos arriba.
                    ' Crear un "Subset By Omission" y guardarlo en la tabla de "Subsets".
                    objInfo = New CLS_SubsetInfo
                    With objInfo
                        .AllowEdit = True
                        .AllowNew = True
                        .Code = SubSetName
                        .DisplayEmailButton = False
                        .DisplayExcelButton = True
                        .DisplayPreviewButton = True
                        .SourceId = bookId
                        ' SourceType Book together with SourceId ties the new subset to this book.
                        .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book
                        .Title = "Tipos de Documentos"
                    End With
                    ' The Id returned by Save is copied onto the object, so the caller receives a
                    ' subset that is already persisted.
                    objInfo.Id = objBAL.Save(objInfo)
                    result = objInfo

                End If
            End If

            Return result
        End Function

#Region "Filtros"

        Public Function GetFilter_TipoDocumento(ByVal NameBook As String, ByVal TipoDoc As String) As Integer

            Try
                Dim objBookInfo As New CLS_Book
                Dim InfoBook As CLS_BookInfo
                ' NameBook can be any book, not just this one. Its TemplateId becomes part of the
                ' filter key.
                InfoBook = objBookInfo.GetBook(NameBook)

                Dim TemplateId As Integer
                TemplateId = InfoBook.TemplateId


                'Ahora con el TemplateId buscamos si ya existe algun filtro para ese Book y TipoDocumento
                Dim objFilter As CLS_TemplateFilters
                Dim ObjFilterDetail3 As CLS_TemplateFilters_Detail
                Dim ObjFilterDetail As CLS_TemplateFilters_Detail
                Dim ObjFilterDetail2 As CLS_TemplateFilters_Detail
                Dim FilterCollection As List(Of CLS_TemplateFilters)

                objFilter = New CLS_TemplateFilters


                ' The description doubles as the lookup key, so there is at most one filter per
                ' template and document type. For example, TipoDoc "2" on template 31 gives "Solo
                ' Documentos Tipo: 2 Book: 31".
                objFilter.FilterDescription = "Solo Documentos Tipo: " & TipoDoc & " Book: " & TemplateId.ToString
                FilterCollection = CLS_TemplateFilters.FindBy(objFilter)
                If Not FilterCollection Is Nothing AndAlso FilterCollection.Count > 0 Then
                    Return FilterCollection.Item(0).FilterId
                End If


                'Si llegamos hasta aqui, es por que el filtro no existe, lo creamos
                objFilter.TemplateId = TemplateId
                ' TipoDoc is inserted without quotes, so it must be a number. For TipoDoc "2" the
                ' result is "[TipodeDocumento] = 2 AND ( [Estatus] = 'N' OR [Estatus] = 'F' )".
                objFilter.FilterSelection = "[TipodeDocumento] = " & TipoDoc & " AND ( [Estatus] = 'N' OR [Estatus] = 'F' )"


                ' The three detail rows mirror the selection terms in order: @ftro1 tests the
                ' document type, @ftro2 tests Estatus "N" and @ftro3 tests Estatus "F".
                ObjFilterDetail = New CLS_TemplateFilters_Detail
                With ObjFilterDetail
                    .VariableName = "@ftro1"
                    .Concatena = "Y"
                    .FieldName = "TipodeDocumento"
                    .FieldDescription = "TipodeDocumento"
                    .FieldBookType = "NUMERO"
                    .SectionType = "E"
                    .Operator = "="
                    .DefValue = TipoDoc
                End With

                ObjFilterDetail2 = New CLS_TemplateFilters_Detail
                With ObjFilterDetail2
                    .VariableName = "@ftro2"
                    .Concatena = "Y"
                    .FieldName = "Estatus"
                    .FieldDescription = "Estatus"
                    .FieldBookType = "TEXTO"
                    .SectionType = "E"
                    .Operator = "="
                    .DefValue = "N"
                End With

                ObjFilterDetail3 = New CLS_TemplateFilters_Detail
                With ObjFilterDetail3
                    .VariableName = "@ftro3"
                    ' Concatena "O" differs from the "Y" on the first two details, matching the OR
                    ' that joins the two Estatus tests in FilterSelection.
                    .Concatena = "O"
                    .FieldName = "Estatus"
                    .FieldDescription = "Estatus"
                    .FieldBookType = "TEXTO"
                    .SectionType = "E"
                    .Operator = "="
                    .DefValue = "F"
                End With

                objFilter.FilterCollection = New List(Of CLS_TemplateFilters_Detail)
                objFilter.FilterCollection.Add(ObjFilterDetail)
                objFilter.FilterCollection.Add(ObjFilterDetail2)
                objFilter.FilterCollection.Add(ObjFilterDetail3)


                ' A newly created filter returns the value of Save, while an existing one returns
                ' its stored FilterId.
                Return objFilter.Save()
            Catch ex As Exception
                Throw ex
            End Try

        End Function

#End Region

        Public Sub InsertaRegistrosDefault()

            Try
                ' The dataset loads only the rows matching "num_doc > 0". Seeding happens only
                ' when that query returns no rows, so running this method again after the first
                ' seed adds nothing.
                Dim ds As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(BookName, "num_doc > 0")
                Dim dr As DataRow


                If Not ds.HeaderTable Is Nothing Then

                    If ds.HeaderTable.Rows.Count = 0 Then
                        dr = ds.HeaderTable.NewRow

                        ' The numbers 1 to 8 must stay distinct because the template marks
                        ' TipodeDocumento as Unique. Type 1 points Relacion1 at 2, and types 2 to
                        ' 8 point it at 1.
                        dr("TipodeDocumento") = 1
                        dr("Nombre") = "REQUISICION DE ALMACEN"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "DP"
                        dr("Relacion1") = "2"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        dr = ds.HeaderTable.NewRow

                        dr("TipodeDocumento") = 2
                        dr("Nombre") = "ORDEN DE COMPRA INSUMOS"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "PP"
                        dr("Relacion1") = "1"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        dr = ds.HeaderTable.NewRow

                        dr("TipodeDocumento") = 3
                        dr("Nombre") = "SURTIDO"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "PE"
                        dr("Relacion1") = "1"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        dr = ds.HeaderTable.NewRow

                        dr("TipodeDocumento") = 4
                        dr("Nombre") = "REQUISICION A ALMACEN"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "DP"
                        dr("Relacion1") = "1"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        dr = ds.HeaderTable.NewRow

                        dr("TipodeDocumento") = 5
                        dr("Nombre") = "REQUISICION DE COMPRA"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "DP"
                        dr("Relacion1") = "1"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        dr = ds.HeaderTable.NewRow

                        dr("TipodeDocumento") = 6
                        dr("Nombre") = "ORDEN DE COMPRA SERVICIOS"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "DP"
                        dr("Relacion1") = "1"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        dr = ds.HeaderTable.NewRow

                        dr("TipodeDocumento") = 7
                        dr("Nombre") = "ORDEN DE COMPRA ACTIVOS FIJOS"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "DP"
                        dr("Relacion1") = "1"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        dr = ds.HeaderTable.NewRow

                        dr("TipodeDocumento") = 8
                        dr("Nombre") = "ORDEN DE COMPRA ACTIVOS DIFERIDOS"
                        dr("Modificable") = "S"
                        dr("ControldePrecio") = "DP"
                        dr("Relacion1") = "1"
                        dr("NextFolio") = "1"
                        dr("GeneraPoliza") = "N"
                        ds.HeaderTable.Rows.Add(dr)

                        ' One Update call writes all eight new rows together; before this call
                        ' they exist only in the in-memory table.
                        ds.Update()
                    Else
                        'Si ya hay registros, no se inserta nada de default
                    End If
                End If


            Catch ex As Exception
                Throw ex
            End Try

        End Sub

    End Class
End Namespace
