' Defines the purchasing general-configuration book: a header record with company name, tolerance
' percentage, adjustment supplier and department, and the document-type ids used for requisitions,
' purchase orders and supply. GetBookStructure wraps the field layout from
' GetTemplateFieldCollection into a book structure. AyudaConfigGeneral then attaches lookup help
' ids to fields, and ImportConfigGeneral binds key and name fields to department and supplier
' columns; both find fields by FieldName, section "E" and the TemplateId of the book registered
' under BookName. InsertaRegistrosDefault seeds a default record and special events. Save and
' GetEntityObject route records through the shared data-layer object, and GetOrCreateDefaultSubset
' registers a subset view once the book has an id.
Imports LORVAVEX.MINETRA.CoreFoundation

Namespace BusinessLayer

''' <summary>
''' Business-layer entry point for the configuration book; every book, template and subset lookup in
''' it is keyed by the constants below.
''' </summary>
Public Class CLS_ConfigGeneralBAL
    ''' <summary>
    ''' Key passed to GetBook, GetId and CLS_BookDataset throughout this class; renaming it detaches
    ''' the help, binding, seeding and subset routines from a book already registered under the old
    ''' name.
    ''' </summary>
    Public Const BookName As String = "COM_Config_General"
    Public Const BindingName As String = "Binding-COM_Config_General"
    ''' <summary>
    ''' Used both as the lookup key and as the Code of the subset created in
    ''' GetOrCreateDefaultSubset, so an existing subset is found again on later calls.
    ''' </summary>
    Public Const SubSetName As String = "SubSet-COM_Config_General"

    ''' <summary>
    ''' Created once per instance; Save and both GetEntityObject overloads delegate to it, so they
    ''' share the same data-layer object.
    ''' </summary>
    Private m_EntityObjectDAL As New DataLayer.CLS_ConfigGeneralDAL

#Region " TemplateFieldCollection "
    Public Const TemplateVersion As String = "4.2.5.8"
    ''' <summary>
    ''' Builds a new collection on each call with 18 fields, every one in section "E". The FieldName
    ''' strings must stay identical to the column names written in InsertaRegistrosDefault and to
    ''' the names searched by AyudaConfigGeneral and ImportConfigGeneral, or those routines silently
    ''' skip the field or fail on the row.
    ''' </summary>
    Public Function GetTemplateFieldCollection() As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim Collection As New CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection

        Dim MyField As eBook.BusinessLayer.CLS_Template_Fields
        Dim MyHelp As New eBook.BusinessLayer.CLS_HELP
        Dim MyEstInfo As New eBook.EntityObjects.CLS_TabEstInfo
        Dim Mylista As List(Of eBook.EntityObjects.CLS_TabEstInfo)

        MyEstInfo.Description = "AYUDA-eCuentas(Nivel8)"         'Tipo de resultados
        Mylista = MyHelp.FindBy(MyEstInfo)

        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField = New eBook.BusinessLayer.CLS_Template_Fields

        ' Only this first field sets BaseField; the remaining fields keep whatever value the field
        ' class starts with.
        MyField.BaseField = 1
        ' Coord_X, Coord_Y and Width position the control on the capture form, measured from the
        ' form origin.
        MyField.Coord_X = 37
        MyField.Coord_Y = 8
        MyField.Description = "Nombre de la Empresa"
        MyField.FieldName = "NomEmpresa"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 100
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 5
        MyField.Width = 300
        Collection.Add(MyField)

        ' The only numeric field; it is optional, and the seed row in InsertaRegistrosDefault
        ' stores "20" in it.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 27
        MyField.Coord_Y = 29
        MyField.Description = "Porcentaje de Tolerancia"
        MyField.FieldName = "PorcTolerancia"
        MyField.FieldType = "NUMERO"
        MyField.Hide = False
        MyField.isMandatory = False
        MyField.Length = 50
        MyField.Letter = "A"
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 10
        MyField.Width = 112
        Collection.Add(MyField)

        ' Key field for the adjustment supplier. ImportConfigGeneral binds it to the supplier RFC
        ' column as a key, AyudaConfigGeneral attaches the supplier help, and the seed row stores
        ' "99".
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 8
        MyField.Coord_Y = 50
        MyField.Description = "Clave de Proveedor Ajustes"
        MyField.FieldName = "ProvAjuste"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 15
        MyField.Width = 112
        Collection.Add(MyField)

        ' Read-only companion of ProvAjuste, filled through its NombreComercial binding. It sits
        ' on almost the same row: ProvAjuste spans X 8 to 120 (8 + 112) at Y 50, and this field
        ' starts at X 307, Y 51.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 307
        MyField.Coord_Y = 51
        MyField.Description = "Nombre Proveedor"
        MyField.FieldName = "NombreProveedor"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 250
        MyField.Letter = ""
        MyField.Read_Only = True
        MyField.SectionType = "E"
        MyField.TabIndex = 20
        MyField.Width = 400
        Collection.Add(MyField)

        ' Key field for the adjustment department, bound to the department Clave column in
        ' ImportConfigGeneral and given the department help in AyudaConfigGeneral.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 51
        MyField.Coord_Y = 71
        MyField.Description = "Clave Depto Ajustes"
        MyField.FieldName = "DeptoAjustes"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 25
        MyField.Width = 112
        Collection.Add(MyField)

        ' Read-only display of the department description, bound to Descripcion as a non-key
        ' field; placed at X 307 to mirror NombreProveedor one row higher.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 307
        MyField.Coord_Y = 72
        MyField.Description = "Nombre Depto"
        MyField.FieldName = "NombreDepto"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 250
        MyField.Letter = ""
        MyField.Read_Only = True
        MyField.SectionType = "E"
        MyField.TabIndex = 30
        MyField.Width = 400
        Collection.Add(MyField)

        ' The document-id fields from here to ID_OCD carry defaults that match the values
        ' InsertaRegistrosDefault writes: ID_REQ 1, ID_RA 4, ID_RC 5, ID_OC 2, ID_OCS 6, ID_OCF 7,
        ' ID_OCD 8.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 48
        MyField.Coord_Y = 93
        MyField.Description = "Documento de Requisición"
        MyField.FieldName = "ID_REQ"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 45
        MyField.Width = 112
        MyField.DefaultValue = "1"
        Collection.Add(MyField)

        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 35
        MyField.Coord_Y = 114
        MyField.Description = "Docto de Req. a Almacen"
        MyField.FieldName = "ID_RA"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 50
        MyField.Width = 112
        MyField.DefaultValue = "4"
        Collection.Add(MyField)

        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 35
        MyField.Coord_Y = 135
        MyField.Description = "Docto de Req. de Compra"
        MyField.FieldName = "ID_RC"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 55
        MyField.Width = 112
        MyField.DefaultValue = "5"
        Collection.Add(MyField)

        ' ID_OC gets the document-type help in AyudaConfigGeneral; ID_RA, ID_RC, ID_OCS, ID_OCF
        ' and ID_OCD get no help id there.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 35
        MyField.Coord_Y = 156
        MyField.Description = "OC Insumos"
        MyField.FieldName = "ID_OC"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 60
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 50
        MyField.Width = 112
        MyField.DefaultValue = "2"
        Collection.Add(MyField)

        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 35
        MyField.Coord_Y = 177
        MyField.Description = "OC Servicios"
        MyField.FieldName = "ID_OCS"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 60
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 55
        MyField.Width = 112
        MyField.DefaultValue = "6"
        Collection.Add(MyField)

        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 35
        MyField.Coord_Y = 198
        MyField.Description = "OC Activos Fijos"
        MyField.FieldName = "ID_OCF"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 60
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 60
        MyField.Width = 112
        MyField.DefaultValue = "7"
        Collection.Add(MyField)

        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 35
        MyField.Coord_Y = 219
        MyField.Description = "OC Activos Diferidos"
        MyField.FieldName = "ID_OCD"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 65
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 60
        MyField.Width = 112
        MyField.DefaultValue = "8"
        Collection.Add(MyField)

        ' No DefaultValue is set here, so the value comes from capture or from the seed row, which
        ' writes "3". It shares the document-type help with ID_OC and ID_REQ.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 48
        MyField.Coord_Y = 240
        MyField.Description = "Documento de Surtido"
        MyField.FieldName = "ID_SUR"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Length = 65
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 70
        MyField.Width = 112
        MyField.ActualizaChecka = True
        Collection.Add(MyField)

        ' Date field placed at the far right of the first row (X 861); it has no Length, and the
        ' seed row fills it with the current date and time.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 861
        MyField.Coord_Y = 6
        MyField.Description = "Fecha Sistema"
        MyField.FieldName = "fhaSistema"
        MyField.FieldType = "FECHA"
        MyField.Hide = False
        MyField.isMandatory = True
        MyField.Read_Only = True
        MyField.SectionType = "E"
        MyField.TabIndex = 85
        MyField.Width = 112
        MyField.ActualizaChecka = True
        Collection.Add(MyField)

        ' isMandatory is not set, unlike most fields above. Its values use the yes/no help
        ' attached in AyudaConfigGeneral, and both the template default and the seed row are "N".
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 48
        MyField.Coord_Y = 261
        MyField.Description = "¿Tope de Precios?"
        MyField.FieldName = "TopeDePrecios"
        MyField.FieldType = "TEXTO"
        MyField.Hide = False
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 75
        MyField.Width = 112
        MyField.DefaultValue = "N"
        MyField.ActualizaChecka = True
        Collection.Add(MyField)

        ' Hidden field (Hide = True), so its position and TabIndex 135 do not affect the visible
        ' layout; the seed row writes "N".
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 48
        MyField.Coord_Y = 177
        MyField.Description = "¿Contabilizar?"
        MyField.FieldName = "Contabilizar"
        MyField.FieldType = "TEXTO"
        MyField.Hide = True
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 135
        MyField.Width = 112
        MyField.DefaultValue = "N"
        MyField.ActualizaChecka = True
        Collection.Add(MyField)

        ' Also hidden and sharing TabIndex 135. The template default is "S", while the seed row in
        ' InsertaRegistrosDefault writes "N" explicitly to this column.
        MyField = New eBook.BusinessLayer.CLS_Template_Fields
        MyField.Coord_X = 8
        MyField.Coord_Y = 198
        MyField.Description = "¿Usar Lista de Peecios Con Fecha?"
        MyField.FieldName = "PreciosConFecha"
        MyField.FieldType = "TEXTO"
        MyField.Hide = True
        MyField.Length = 50
        MyField.Letter = ""
        MyField.Read_Only = False
        MyField.SectionType = "E"
        MyField.TabIndex = 135
        MyField.Width = 112
        MyField.DefaultValue = "S"
        MyField.ActualizaChecka = True
        Collection.Add(MyField)

        Return Collection
    End Function
#End Region

#Region "BookStructure"

    ''' <summary>
    ''' Assembles the book definition: book info naming the header and detail tables, plus a
    ''' template whose fields come from GetTemplateFieldCollection, passed with AssemblyName into
    ''' the structure constructor. The Return is reached only on success, because any failure is
    ''' rethrown.
    ''' </summary>
    Public Function GetBookStructure(ByVal AssemblyName As String) As eBook.BusinessLayer.CLS_BookStructure

        Dim MyBookStructure As eBook.BusinessLayer.CLS_BookStructure = Nothing
        Dim MyBookInfo As eBook.EntityObjects.CLS_BookInfo

        Dim MyTemplate As eBook.BusinessLayer.CLS_Template
        Dim MyMessage As String
        Try
            'Header del Libro
            MyBookInfo = New eBook.EntityObjects.CLS_BookInfo
            ' Name ties this structure to BookName, the key every later lookup in this class uses;
            ' the two table names tell the book where header and detail records are stored.
            With MyBookInfo
                .Description = "Configuracion General de Compras"
                .HeaderTableName = "COM_Config_GeneralENC"
                .DetailTableName = "COM_Config_GeneralDET"
                .Name = BookName
            End With

            MyTemplate = New eBook.BusinessLayer.CLS_Template
            With MyTemplate
                .Description = "Configuracion General de Compras"
                .Fields = GetTemplateFieldCollection()
            End With

            MyBookStructure = New eBook.BusinessLayer.CLS_BookStructure(AssemblyName, MyBookInfo, "Book para la captura de la Configuracion General de Compras.", MyTemplate)

        Catch ex As Exception
            MyMessage = String.Format("CLS_ConfigGeneralBAL.GetBookStructure: {0}", ex.Message)
            ' The message gets the method name prefixed, and the original exception is kept as
            ' InnerException, so its stack trace stays reachable.
            Throw New Exception(MyMessage, ex)
        End Try

        Return MyBookStructure

    End Function

#End Region

#Region "ExtBook:Guardar"
    ''' <summary>
    ''' Chooses insert or update by Id. Id 0 means a new record, and Save returns whatever Insert
    ''' returns. Any other Id updates in place and returns that same Id; for example, Id 7 returns
    ''' 7. A Nothing argument raises an error.
    ''' </summary>
    Public Function Save(ByVal EntityObject As EntityObjects.CLS_ConfigGeneralInfo) As Integer
        Dim Result As Integer = 0
        Dim MyMessage As String
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    If .Id = 0 Then
                        Result = m_EntityObjectDAL.Insert(EntityObject)
                    Else
                        m_EntityObjectDAL.Update(EntityObject)
                        Result = .Id
                    End If
                End With
                Return (Result)
            Else
                ' This throw is caught by the Catch below, so the caller receives
                ' "CLS_ConfigGeneralBAL.Save: No recibí el parámetro correcto para guardar los
                ' datos.".
                Throw New System.Exception("No recibí el parámetro correcto para guardar los datos.")
            End If
        Catch ex As System.Exception
            MyMessage = String.Format("CLS_ConfigGeneralBAL.Save: {0}", ex.Message)
            Console.WriteLine(MyMessage)
            ' The message is written to the console and then rethrown as a new exception carrying
            ' only the text; no InnerException is attached.
            Throw New System.Exception(MyMessage)
        End Try

    End Function
#End Region

#Region "ExtBook:GetEntityObject"
    ''' <summary>
    ''' Passes the filter text unchanged to the data layer, so its syntax is whatever the data layer
    ''' accepts; it uses the data layer's own connection.
    ''' </summary>
    Public Function GetEntityObject(ByVal Filtro As String) As EntityObjects.CLS_ConfigGeneralInfo
        Try
            Return m_EntityObjectDAL.GetEntityObject(Filtro)
        Catch ex As System.Exception
            Dim MyMessage As String
            MyMessage = String.Format("CLS_ConfigGeneralBAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(MyMessage)
            Throw New System.Exception(MyMessage)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as the overload above, against the connection given in ConnString.
    ''' </summary>
    Public Function GetEntityObject(ByVal Filtro As String, ByVal ConnString As String) As EntityObjects.CLS_ConfigGeneralInfo
        Try
            Return m_EntityObjectDAL.GetEntityObject(Filtro, ConnString)
        Catch ex As System.Exception
            Dim MyMessage As String
            MyMessage = String.Format("CLS_ConfigGeneralBAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(MyMessage)
            Throw New System.Exception(MyMessage)
        End Try
    End Function
#End Region

#Region "Ayuda"
    ''' <summary>
    ''' Gives six header fields a lookup help: DeptoAjustes (department), ID_OC, ID_REQ and ID_SUR
    ''' (document type), TopeDePrecios (yes/no) and ProvAjuste (supplier). Each block gets a help id
    ''' from a catalog BAL, finds the template field by name, section "E" and the book's TemplateId,
    ''' sets HelpId on the first match and saves it. Fields that are not found are skipped without
    ''' error.
    ''' </summary>
    Public Sub AyudaConfigGeneral()

        Dim MyBookBAL As New eBook.BusinessLayer.CLS_Book
        Dim MyBook As eBook.EntityObjects.CLS_BookInfo
        ' Called before the Try block; every field search below depends on MyBook.TemplateId, so
        ' the book must already be registered under BookName.
        MyBook = MyBookBAL.GetBook(CLS_ConfigGeneralBAL.BookName)

        Dim MyDeptoBal As InventCore.BusinessLayer.CLS_DepartamentoBAL
        Dim HelpIdDepto As Integer

        Dim MySupplierBAL As InventCore.BusinessLayer.CLS_SupplierBAL
        Dim HelpIdSupplier As Integer

        Dim MyCollProvAjuste As eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim MyFieldProvAjuste As eBook.BusinessLayer.CLS_Template_Fields

        Dim MyCollIdOC As eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim MyFieldIdOC As eBook.BusinessLayer.CLS_Template_Fields 'MODIFICACION DE AYUDA PARA OC

        Dim MyCollIdReq As eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim MyFieldIdReq As eBook.BusinessLayer.CLS_Template_Fields 'MODIFICACION DE AYUDA PARA REQ

        Dim MyCollIdSur As eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim MyFieldIdSur As eBook.BusinessLayer.CLS_Template_Fields

        Dim MyCollTopeDePrecios As eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim MyFieldTopeDePrecios As eBook.BusinessLayer.CLS_Template_Fields

        Dim MyFieldsColl As eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim MyField As eBook.BusinessLayer.CLS_Template_Fields
        Dim MySiNoBAL As InventCore.BusinessLayer.CLS_SiNoBAL
        Dim HelpIdSiNo As Integer

        Dim MyBalTipDocu As CLS_TipoDocumentoBAL
        Dim MyHelpTipDocu As Integer

        Try
            'Ayuda de Departamento**************************************************
            MyDeptoBal = New InventCore.BusinessLayer.CLS_DepartamentoBAL
            ' The help id is obtained before the field search, so it is requested even if the
            ' field turns out to be missing.
            HelpIdDepto = MyDeptoBal.GetHelp_Departamento()

            MyField = New eBook.BusinessLayer.CLS_Template_Fields
            MyField.FieldName = "DeptoAjustes"
            MyField.SectionType = "E"
            MyField.TemplateId = MyBook.TemplateId
            ' Only FieldName, SectionType and TemplateId are filled on the search object, and
            ' those act as the match criteria; only element 0 of the result is updated.
            MyFieldsColl = eBook.BusinessLayer.CLS_Template_Fields.FindBy(MyField)
            If Not MyFieldsColl Is Nothing AndAlso MyFieldsColl.Count > 0 Then
                MyField = MyFieldsColl(0)
                MyField.HelpId = HelpIdDepto
                MyField.Save()
            End If

            'MODIFICACION DE AYUDA PARA OC***************************************************************
            'AYUDA TIPO DOCUMENTO OC
            MyBalTipDocu = New CLS_TipoDocumentoBAL
            ' A single document-type help id is fetched once and reused for ID_OC, ID_REQ and
            ' ID_SUR.
            MyHelpTipDocu = MyBalTipDocu.GetHelp_TipoDocumento()

            MyFieldIdOC = New eBook.BusinessLayer.CLS_Template_Fields
            MyFieldIdOC.FieldName = "ID_OC"
            MyFieldIdOC.SectionType = "E"
            MyFieldIdOC.TemplateId = MyBook.TemplateId
            MyCollIdOC = eBook.BusinessLayer.CLS_Template_Fields.FindBy(MyFieldIdOC)
            If Not MyCollIdOC Is Nothing AndAlso MyCollIdOC.Count > 0 Then
                MyFieldIdOC = MyCollIdOC(0)
                MyFieldIdOC.HelpId = MyHelpTipDocu
                MyFieldIdOC.Save()
            End If
            'END MODIFICACION PARA OC**********************************************************************

            'MODIFICACION DE AYUDA PARA REQ***************************************************************
            'AYUDA TIPO DOCUMENTO REQ
            MyFieldIdReq = New eBook.BusinessLayer.CLS_Template_Fields
            MyFieldIdReq.FieldName = "ID_REQ"
            MyFieldIdReq.SectionType = "E"
            MyFieldIdReq.TemplateId = MyBook.TemplateId
            MyCollIdReq = eBook.BusinessLayer.CLS_Template_Fields.FindBy(MyFieldIdReq)
            If Not MyCollIdReq Is Nothing AndAlso MyCollIdReq.Count > 0 Then
                MyFieldIdReq = MyCollIdReq(0)
                MyFieldIdReq.HelpId = MyHelpTipDocu
                MyFieldIdReq.Save()
            End If
            'END MODIFICACION PARA REQ**********************************************************************

            'AYUDA TIPO DOCUMENTO SURTIDO
            MyFieldIdSur = New eBook.BusinessLayer.CLS_Template_Fields
            MyFieldIdSur.FieldName = "ID_SUR"
            MyFieldIdSur.SectionType = "E"
            MyFieldIdSur.TemplateId = MyBook.TemplateId
            MyCollIdSur = eBook.BusinessLayer.CLS_Template_Fields.FindBy(MyFieldIdSur)
            If Not MyCollIdSur Is Nothing AndAlso MyCollIdSur.Count > 0 Then
                MyFieldIdSur = MyCollIdSur(0)
                MyFieldIdSur.HelpId = MyHelpTipDocu
                MyFieldIdSur.Save()
            End If



            'Ayuda de SI/No - TopeDePrecios*************************************
            MySiNoBAL = New InventCore.BusinessLayer.CLS_SiNoBAL
            ' The yes/no help goes only to TopeDePrecios; the hidden Contabilizar and
            ' PreciosConFecha fields are not given it here.
            HelpIdSiNo = MySiNoBAL.GetHelp_SiNo()

            MyFieldTopeDePrecios = New eBook.BusinessLayer.CLS_Template_Fields
            MyFieldTopeDePrecios.FieldName = "TopeDePrecios"
            MyFieldTopeDePrecios.SectionType = "E"
            MyFieldTopeDePrecios.TemplateId = MyBook.TemplateId
            MyCollTopeDePrecios = eBook.BusinessLayer.CLS_Template_Fields.FindBy(MyFieldTopeDePrecios)
            If Not MyCollTopeDePrecios Is Nothing AndAlso MyCollTopeDePrecios.Count > 0 Then
                MyFieldTopeDePrecios = MyCollTopeDePrecios(0)
                MyFieldTopeDePrecios.HelpId = HelpIdSiNo
                MyFieldTopeDePrecios.Save()
            End If

            'Ayuda de Proveedor*****************************************************************************************************************************
            MySupplierBAL = New InventCore.BusinessLayer.CLS_SupplierBAL
            ' The supplier help is requested through GetSupplierHelpConfiguration and attached to
            ' ProvAjuste, the key field that ImportConfigGeneral binds to the supplier RFC.
            HelpIdSupplier = MySupplierBAL.GetSupplierHelpConfiguration()

            MyFieldProvAjuste = New eBook.BusinessLayer.CLS_Template_Fields
            MyFieldProvAjuste.FieldName = "ProvAjuste"
            MyFieldProvAjuste.SectionType = "E"
            MyFieldProvAjuste.TemplateId = MyBook.TemplateId
            MyCollProvAjuste = eBook.BusinessLayer.CLS_Template_Fields.FindBy(MyFieldProvAjuste)
            If Not MyCollProvAjuste Is Nothing AndAlso MyCollProvAjuste.Count > 0 Then
                MyFieldProvAjuste = MyCollProvAjuste(0)
                MyFieldProvAjuste.HelpId = HelpIdSupplier
                MyFieldProvAjuste.Save()
            End If
            'End Proveedor**********************************************************************************************************************************
        Catch ex As Exception
            ' Errors reach the caller with no added context, unlike GetBookStructure and Save.
            Throw ex
        End Try


    End Sub
#End Region

#Region "Importas de Ayuda"

    ''' <summary>
    ''' Binds each adjustment key field and its read-only name field to catalog columns.
    ''' DeptoAjustes maps to department "Clave" and NombreDepto to "Descripcion". ProvAjuste maps to
    ''' supplier "RFC" and NombreProveedor to "NombreComercial". Code fields are marked isKeyField =
    ''' True and name fields False. Fields are found the same way as in AyudaConfigGeneral and are
    ''' skipped silently when absent.
    ''' </summary>
    Public Sub ImportConfigGeneral()

        Dim MyBookBAL As New eBook.BusinessLayer.CLS_Book
        Dim MyBook As eBook.EntityObjects.CLS_BookInfo
        MyBook = MyBookBAL.GetBook(CLS_ConfigGeneralBAL.BookName)

        Dim MyDeptoBal As New InventCore.BusinessLayer.CLS_DepartamentoBAL
        Dim MySupplierBAL As New InventCore.BusinessLayer.CLS_SupplierBAL

        Dim FieldClaveDepAJuste, FieldNombreDep, FieldRFCProvAjus, FieldNombreProv As eBook.BusinessLayer.CLS_Template_Field_Collection
        Dim FldDepAjuste As eBook.BusinessLayer.CLS_Template_Fields
        Dim FldNombreDepAjuste As eBook.BusinessLayer.CLS_Template_Fields
        Dim FldProvAjuste As eBook.BusinessLayer.CLS_Template_Fields
        Dim FldNombreProvAjuste As eBook.BusinessLayer.CLS_Template_Fields

        Try

            'Clave de Departamento de Ajuste
            FldDepAjuste = New eBook.BusinessLayer.CLS_Template_Fields
            FldDepAjuste.FieldName = "DeptoAjustes"
            FldDepAjuste.SectionType = "E"
            FldDepAjuste.TemplateId = MyBook.TemplateId
            FieldClaveDepAJuste = eBook.BusinessLayer.CLS_Template_Fields.FindBy(FldDepAjuste)
            If Not FieldClaveDepAJuste Is Nothing AndAlso FieldClaveDepAJuste.Count > 0 Then
                FldDepAjuste = FieldClaveDepAJuste(0)
                FldDepAjuste.BindingField = "Clave"
                ' GetBinding receives the catalog column and the field's own Description, here
                ' "Clave" and "Clave Depto Ajustes", and the result is stored as the field's
                ' BindingTable.
                FldDepAjuste.BindingTable = MyDeptoBal.GetBinding("Clave", FldDepAjuste.Description)
                FldDepAjuste.isKeyField = True
                FldDepAjuste.Save()
            End If

            'Nombre de Departamento *****************************************************************************************************
            FldNombreDepAjuste = New eBook.BusinessLayer.CLS_Template_Fields
            FldNombreDepAjuste.FieldName = "NombreDepto"
            FldNombreDepAjuste.SectionType = "E"
            FldNombreDepAjuste.TemplateId = MyBook.TemplateId
            FieldNombreDep = eBook.BusinessLayer.CLS_Template_Fields.FindBy(FldNombreDepAjuste)
            If Not FieldNombreDep Is Nothing AndAlso FieldNombreDep.Count > 0 Then
                FldNombreDepAjuste = FieldNombreDep(0)
                FldNombreDepAjuste.BindingField = "Descripcion"
                FldNombreDepAjuste.BindingTable = MyDeptoBal.GetBinding("Descripcion", FldNombreDepAjuste.Description)
                FldNombreDepAjuste.isKeyField = False
                FldNombreDepAjuste.Save()
            End If

            'Clave de Proveedor de Ajuste
            FldProvAjuste = New eBook.BusinessLayer.CLS_Template_Fields
            FldProvAjuste.FieldName = "ProvAjuste"
            FldProvAjuste.SectionType = "E"
            FldProvAjuste.TemplateId = MyBook.TemplateId
            FieldRFCProvAjus = eBook.BusinessLayer.CLS_Template_Fields.FindBy(FldProvAjuste)
            If Not FieldRFCProvAjus Is Nothing AndAlso FieldRFCProvAjus.Count > 0 Then
                FldProvAjuste = FieldRFCProvAjus(0)
                FldProvAjuste.BindingField = "RFC"
                ' The key column is RFC, which matches the "99" RFC of the default supplier
                ' created in InsertaRegistrosDefault and the "99" stored in ProvAjuste by the seed
                ' row.
                FldProvAjuste.BindingTable = MySupplierBAL.GetBinding("RFC", FldProvAjuste.Description)
                FldProvAjuste.isKeyField = True
                FldProvAjuste.Save()
            End If

            'Nombre de Proveedor de Ajuste
            FldNombreProvAjuste = New eBook.BusinessLayer.CLS_Template_Fields
            FldNombreProvAjuste.FieldName = "NombreProveedor"
            FldNombreProvAjuste.SectionType = "E"
            FldNombreProvAjuste.TemplateId = MyBook.TemplateId
            FieldNombreProv = eBook.BusinessLayer.CLS_Template_Fields.FindBy(FldNombreProvAjuste)
            If Not FieldNombreProv Is Nothing AndAlso FieldNombreProv.Count > 0 Then
                FldNombreProvAjuste = FieldNombreProv(0)
                FldNombreProvAjuste.BindingField = "NombreComercial"
                FldNombreProvAjuste.BindingTable = MySupplierBAL.GetBinding("NombreComercial", FldNombreProvAjuste.Description)
                FldNombreProvAjuste.isKeyField = False
                FldNombreProvAjuste.Save()
            End If

        Catch ex As Exception
            ' Errors reach the caller with no added context.
            Throw ex
        End Try


    End Sub

#End Region

#Region "Insertar Registros Default"

    ''' <summary>
    ''' Performs three steps, each guarded by a row count so that re-running adds nothing already
    ''' present. It seeds one configuration record when none exists, registers three special events
    ''' for the COM_DocumentoGeneral book, and registers one disable event for the eProduct book.
    ''' </summary>
    Public Sub InsertaRegistrosDefault()

        Dim MyBookInfo, MyBookInfoFact As eBook.EntityObjects.CLS_BookInfo
        Dim MyBAl, MyBalBooksInfo As eBook.BusinessLayer.CLS_Book
        Dim MyDataSetInfo, MyDataSetHelp, MyDataSetProd As eBook.BusinessLayer.CLS_BookDataset

        Dim BookIdDocumentoGeneral, BookIdProd As Integer

        Try

            'Inserta Proveedor para Ajuste
            MyDataSetInfo = New eBook.BusinessLayer.CLS_BookDataset(BookName, "num_doc > 0")
            Dim datarow As System.Data.DataRow

            ' The dataset was loaded with "num_doc > 0", so zero rows means no configuration
            ' record exists yet. A Nothing HeaderTable skips seeding entirely.
            If Not MyDataSetInfo.HeaderTable Is Nothing Then
                If MyDataSetInfo.HeaderTable.Rows.Count = 0 Then

                    Dim MyEO As New eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo
                    Dim SuppBalBK As New eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL
                    ' The default-book supplier BAL is pointed at the system connection from
                    ' global configuration before its Save below.
                    SuppBalBK.ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

                    Dim SupplierBal As New InventCore.BusinessLayer.CLS_SupplierBAL
                    Dim SupplierInfo As New InventCore.EntityObjects.CLS_SupplierInfo

                    ' The adjustment supplier with RFC "99" is created only when the lookup
                    ' returns Nothing, so repeated runs do not duplicate it.
                    SupplierInfo = SupplierBal.GetSupplierByRFC("99")

                    If SupplierInfo Is Nothing Then

                        MyEO.RFC = "99"
                        MyEO.NombreComercial = "Proveedor para Ajustes"
                        MyEO.RazonSocial = "Proveedor para Ajustes"
                        SuppBalBK.Save(MyEO)

                    End If

                    ' The column names must match the template FieldName strings exactly; an
                    ' unknown name makes the DataRow indexer throw ArgumentException. The supplier
                    ' values match the supplier ensured just above.
                    datarow = MyDataSetInfo.HeaderTable.NewRow
                    datarow("NomEmpresa") = "Nombre de Empresa"
                    datarow("PorcTolerancia") = "20"
                    datarow("ProvAjuste") = "99"
                    datarow("NombreProveedor") = "Proveedor para Ajustes"
                    datarow("DeptoAjustes") = "99"
                    datarow("NombreDepto") = "Departamento para Ajustes"
                    datarow("ID_OC") = "2"
                    datarow("ID_REQ") = "1"
                    datarow("ID_RA") = "4"
                    datarow("ID_RC") = "5"
                    datarow("ID_SUR") = "3"
                    datarow("ID_OCS") = "6"
                    datarow("ID_OCF") = "7"
                    datarow("ID_OCD") = "8"
                    datarow("fhaSistema") = Now
                    datarow("TopeDePrecios") = "N"
                    datarow("PreciosConFecha") = "N"
                    datarow("Contabilizar") = "N"
                    MyDataSetInfo.HeaderTable.Rows.Add(datarow)
                    ' Update writes the added row; until then it exists only in the in-memory
                    ' table.
                    MyDataSetInfo.Update()

                End If
            End If

            'Inserta los EVENTOS ESPECIALES del LIBRO DE COMPRAS 
            MyBAl = New eBook.BusinessLayer.CLS_Book
            ' The events are stored in the special-event internal book, whose id comes from the
            ' BookName of a CLS_BookSpecialEvent instance, and they are tagged with the Id of
            ' COM_DocumentoGeneral.
            MyBookInfo = MyBAl.GetBook("COM_DocumentoGeneral")
            BookIdDocumentoGeneral = MyBAl.GetId((New eBook.BusinessLayer.InternalBooks.CLS_BookSpecialEvent).BookName)

            ' The filter limits the loaded rows to this book's events; for example, an Id of 42
            ' gives "BookId = 42".
            MyDataSetHelp = New eBook.BusinessLayer.CLS_BookDataset(BookIdDocumentoGeneral, String.Format("BookId = {0}", MyBookInfo.Id))
            If Not MyDataSetHelp.HeaderTable Is Nothing Then

                ' The three Ifs chain. Rows.Add raises the count at once, so with 0 existing rows
                ' one run adds disable (count 1), then validate (count 2), then enable (count 3).
                ' With 1 existing row it adds validate and enable, and with 3 or more it adds
                ' nothing. Each addition is written by its own Update.
                If MyDataSetHelp.HeaderTable.Rows.Count = 0 Then
                    'INSERTAR evento para DESHABILITAR CAMPOS 
                    Dim myDeshabCampos As System.Data.DataRow
                    myDeshabCampos = MyDataSetHelp.HeaderTable.NewRow
                    myDeshabCampos("BookId") = MyBookInfo.Id
                    myDeshabCampos("EventTypeId") = eBook.EntityObjects.InternalBooks.BookSpecialEventInfo.eEventType.FieldDisable
                    myDeshabCampos("xBookDelegateName") = "comprasdeshabilitacontroles2"
                    MyDataSetHelp.HeaderTable.Rows.Add(myDeshabCampos)
                    MyDataSetHelp.Update()
                End If

                If MyDataSetHelp.HeaderTable.Rows.Count = 1 Then
                    'INSERTAR evento para VERIFICAR DOCUMENTO
                    Dim myValidacion As System.Data.DataRow
                    myValidacion = MyDataSetHelp.HeaderTable.NewRow
                    myValidacion("BookId") = MyBookInfo.Id
                    myValidacion("EventTypeId") = eBook.EntityObjects.InternalBooks.BookSpecialEventInfo.eEventType.Validate
                    myValidacion("xBookDelegateName") = "comprasvalidadocumentogeneral"
                    MyDataSetHelp.HeaderTable.Rows.Add(myValidacion)
                    MyDataSetHelp.Update()
                End If

                If MyDataSetHelp.HeaderTable.Rows.Count = 2 Then
                    'INSERTAR evento para HABILITAR CAMPOS para REQ
                    Dim myHabCampos As System.Data.DataRow
                    myHabCampos = MyDataSetHelp.HeaderTable.NewRow
                    myHabCampos("BookId") = MyBookInfo.Id
                    myHabCampos("EventTypeId") = eBook.EntityObjects.InternalBooks.BookSpecialEventInfo.eEventType.FieldEnable
                    myHabCampos("xBookDelegateName") = "comprasenabledforreqcompra"
                    MyDataSetHelp.HeaderTable.Rows.Add(myHabCampos)
                    MyDataSetHelp.Update()
                End If

            End If


            'INVENTARIOS************************************************************************************************************************************************************************** 
            MyBalBooksInfo = New eBook.BusinessLayer.CLS_Book
            MyBookInfoFact = MyBAl.GetBook("eProduct")
            ' Resolves the same special-event book id as above through a second CLS_Book instance;
            ' rows are filtered by the eProduct book's Id.
            BookIdProd = MyBalBooksInfo.GetId((New eBook.BusinessLayer.InternalBooks.CLS_BookSpecialEvent).BookName)

            MyDataSetProd = New eBook.BusinessLayer.CLS_BookDataset(BookIdProd, String.Format("BookId = {0}", MyBookInfoFact.Id))
            If Not MyDataSetProd.HeaderTable Is Nothing Then

                ' The single FieldDisable event is added only when the eProduct book has no
                ' special events at all, so any existing event of any type prevents it.
                If MyDataSetProd.HeaderTable.Rows.Count = 0 Then
                    Dim myDeshabCampos As System.Data.DataRow
                    myDeshabCampos = MyDataSetProd.HeaderTable.NewRow
                    myDeshabCampos("BookId") = MyBookInfoFact.Id
                    myDeshabCampos("EventTypeId") = eBook.EntityObjects.InternalBooks.BookSpecialEventInfo.eEventType.FieldDisable
                    myDeshabCampos("xBookDelegateName") = "inventariosdeshabilitarclavearticulo"
                    MyDataSetProd.HeaderTable.Rows.Add(myDeshabCampos)
                    MyDataSetProd.Update()
                End If

            End If


        Catch ex As Exception
            ' Errors reach the caller with no added context.
            Throw ex
        End Try

    End Sub

#End Region


#Region "GetOrCreateDefaultSubSet"
    ''' <summary>
    ''' Returns the subset registered under SubSetName, creating it on first use. If the book has no
    ''' id yet (GetId returns 0 or less), nothing is saved and Nothing is returned, so callers must
    ''' handle Nothing; a later call made after the book is registered will create the subset.
    ''' </summary>
    Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
        Dim MyResult As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = Nothing
        Dim MySubsetBAL As New eBook.BusinessLayer.InternalBooks.CLS_SubSet

        'Revisar si ya existe el subset por default
        Dim MySubset As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = MySubsetBAL.GetSubSetConfiguration(SubSetName)

        ' An existing subset is returned as stored; its flags are not refreshed from the values
        ' below.
        If Not MySubset Is Nothing Then
            'Ya la clase era conocida por este proceso, así que no prosiguimos
            MyResult = MySubset
        Else
            'No es conocida la clase, intentamos recuperar el BookId para el nombre de libro indicado..
            Dim MyBAL As New CoreFoundation.eBook.BusinessLayer.CLS_Book
            Dim BookId As Integer = MyBAL.GetId(CLS_ConfigGeneralBAL.BookName)
            ' A BookId above 0 means the book is registered and can serve as SourceId for the new
            ' subset.
            If BookId > 0 Then
                'Creamos el subset por default para esta clase
                MySubset = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                With MySubset
                    .AllowEdit = True
                    ' Editing existing rows is allowed but adding new ones is not; Excel and
                    ' preview buttons are shown, the email button is hidden.
                    .AllowNew = False
                    .Code = SubSetName
                    .DisplayEmailButton = False
                    .DisplayExcelButton = True
                    .DisplayPreviewButton = True
                    .SourceId = BookId
                    .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.eBook
                    .Title = "Configuracion General"
                End With
                'Obtenemos el ID asignado.
                MySubset.Id = MySubsetBAL.Save(MySubset)
                ' The object returned carries the Id taken from Save's return value just above.
                MyResult = MySubset
            Else
                'Alguien está intentando recuperar la configuración del subset primeramente, por lo tanto, no podría
                'crear su subset

            End If
        End If
        ' Nothing when the subset did not exist and the book was not yet registered.
        Return MyResult
    End Function
#End Region


End Class
End Namespace
