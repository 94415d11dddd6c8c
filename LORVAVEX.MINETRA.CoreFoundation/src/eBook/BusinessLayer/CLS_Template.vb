Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' The fields of a book (or of a view over it), kept in dbtemplates/dbtemplate_fields. A book's
    ''' template is named by the book's key, a view's by its description.
    ''' </summary>
    Public Class CLS_Template

        Private m_Id As Integer

        Public Property Description As String = ""
        Public Property Fields As New CLS_Template_Field_Collection

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The template of that name with its fields; Id stays 0 when there is none.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            Dim id As Object = CLS_Db.Scalar(Nothing, "SELECT Id FROM dbtemplates WHERE Name = @Name ORDER BY Id", "@Name", Name)
            If id IsNot Nothing AndAlso Not IsDBNull(id) Then Me.Id = CInt(id)
        End Sub

        ''' <summary>
        ''' Setting the id loads that template's description and fields.
        ''' </summary>
        Public Property Id As Integer
            Get
                Return m_Id
            End Get
            Set(ByVal value As Integer)
                m_Id = value
                Dim dt As DataTable = CLS_Db.Table(Nothing, "SELECT Description FROM dbtemplates WHERE Id = @Id", "@Id", value)
                If dt.Rows.Count > 0 Then Description = dt.Rows(0)(0).ToString()
                Fields = CLS_Template_Field_Collection.Load(value)
            End Set
        End Property

        ''' <summary>
        ''' Stores the template and its fields under a new id.
        ''' </summary>
        Friend Function Insert(ByVal Name As String, ByVal BookId As Integer, ByVal ParentTemplate As Integer) As Integer
            m_Id = CInt(CLS_Db.Scalar(Nothing, "INSERT INTO dbtemplates (Name, Description, BookId, ParentTemplate) VALUES (@Name, @Description, @BookId, @Parent); SELECT CAST(SCOPE_IDENTITY() AS int)",
                                      "@Name", Name, "@Description", Description, "@BookId", BookId, "@Parent", ParentTemplate))
            For Each field As CLS_Template_Fields In Fields
                field.Id = 0
                field.TemplateId = m_Id
                field.Save()
            Next
            Return m_Id
        End Function

    End Class

    ''' <summary>
    ''' The fields of a template.
    ''' </summary>
    Public Class CLS_Template_Field_Collection
        Inherits List(Of CLS_Template_Fields)

        ''' <summary>
        ''' The field of that name in that section ("E" header, "D" lines), Nothing when absent.
        ''' </summary>
        Public Function GetField(ByVal FieldName As String, ByVal Section As Char) As CLS_Template_Fields
            Return Me.FirstOrDefault(Function(f) String.Equals(f.FieldName, FieldName, StringComparison.OrdinalIgnoreCase) AndAlso Char.ToUpperInvariant(f.SectionType) = Char.ToUpperInvariant(Section))
        End Function

        ''' <summary>
        ''' The fields that hold e-mail addresses (named or described as mail/correo).
        ''' </summary>
        Public Function GetEmailFields() As CLS_Template_Field_Collection
            Dim result As New CLS_Template_Field_Collection
            result.AddRange(Me.Where(Function(f) (f.FieldName & " " & f.Description).ToUpperInvariant() Like "*MAIL*" OrElse (f.FieldName & " " & f.Description).ToUpperInvariant() Like "*CORREO*"))
            Return result
        End Function

        Friend Shared Function Load(ByVal TemplateId As Integer) As CLS_Template_Field_Collection
            Dim result As New CLS_Template_Field_Collection
            For Each row As DataRow In CLS_Db.Table(Nothing, "SELECT * FROM dbtemplate_fields WHERE TemplateId = @Id ORDER BY SectionType DESC, TabIndex, Id", "@Id", TemplateId).Rows
                result.Add(CLS_Template_Fields.FromRow(row))
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' One field of a template: its column (FieldName, FieldType "TEXTO"/"NUMERO"/"FECHA"/"CLAVE", Length),
    ''' its section ("E" header, "D" lines) and how the book editor shows it.
    ''' </summary>
    Public Class CLS_Template_Fields

        Friend Shared ReadOnly Columns As String() = {"TemplateId", "FieldName", "SectionType", "FieldType", "Description", "Documentation", "BaseField",
            "Coord_X", "Coord_Y", "Width", "Length", "TabIndex", "Hide", "isMandatory", "Read_Only", "Unique", "ActualizaChecka", "isKeyField",
            "Letter", "DefaultValue", "HelpId", "BindingField", "BindingTable", "SpecialValidation"}

        Friend Property Id As Integer
        Public Property TemplateId As Integer
        Public Property FieldName As String = ""
        Public Property SectionType As Char = "E"c
        Public Property FieldType As String = "TEXTO"
        Public Property Description As String = ""
        Public Property Documentation As String = ""
        Public Property BaseField As Integer
        Public Property Coord_X As Integer
        Public Property Coord_Y As Integer
        Public Property Width As Integer
        Public Property Length As Integer
        Public Property TabIndex As Integer
        Public Property Hide As Boolean
        Public Property isMandatory As Boolean
        Public Property Read_Only As Boolean
        Public Property Unique As Boolean
        Public Property ActualizaChecka As Boolean
        Public Property isKeyField As Boolean
        Public Property Letter As String = ""
        Public Property DefaultValue As String = ""
        Public Property HelpId As Integer
        Public Property BindingField As String = ""
        Public Property BindingTable As Integer
        Public Property SpecialValidation As String = ""

        ''' <summary>
        ''' The fields that match the criteria's FieldName, SectionType and TemplateId (those set).
        ''' </summary>
        Public Shared Function FindBy(ByVal Criteria As CLS_Template_Fields) As CLS_Template_Field_Collection
            Dim result As New CLS_Template_Field_Collection
            Dim sql As String = "SELECT * FROM dbtemplate_fields WHERE (@FieldName = '' OR FieldName = @FieldName) AND (@TemplateId = 0 OR TemplateId = @TemplateId) AND SectionType = @SectionType ORDER BY Id"
            For Each row As DataRow In CLS_Db.Table(Nothing, sql, "@FieldName", If(Criteria.FieldName, ""), "@TemplateId", Criteria.TemplateId, "@SectionType", CStr(Criteria.SectionType)).Rows
                result.Add(FromRow(row))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Stores the field: a new one (Id 0) is added to its template, a loaded one is rewritten.
        ''' </summary>
        Public Sub Save()
            Dim args As New List(Of Object) From {"@Id", Id}
            For Each name As String In Columns
                Dim value As Object = GetType(CLS_Template_Fields).GetProperty(name).GetValue(Me, Nothing)
                args.AddRange({"@" & name, If(TypeOf value Is Char, CStr(value), value)})
            Next
            If Id = 0 Then
                Id = CInt(CLS_Db.Scalar(Nothing, String.Format("INSERT INTO dbtemplate_fields ({0}) VALUES ({1}); SELECT CAST(SCOPE_IDENTITY() AS int)",
                                                               String.Join(", ", Columns.Select(Function(c) "[" & c & "]")), String.Join(", ", Columns.Select(Function(c) "@" & c))), args.ToArray()))
            Else
                CLS_Db.Execute(Nothing, String.Format("UPDATE dbtemplate_fields SET {0} WHERE Id = @Id", String.Join(", ", Columns.Select(Function(c) String.Format("[{0}] = @{0}", c)))), args.ToArray())
            End If
        End Sub

        ''' <summary>
        ''' The column type of the field in the book's table.
        ''' </summary>
        Friend Function SqlType() As String
            Select Case If(FieldType, "").Trim().ToUpperInvariant()
                Case "NUMERO" : Return "float"
                Case "FECHA" : Return "datetime"
                Case "LOGICO", "BOOLEANO" : Return "bit"
                Case Else : Return If(Length > 4000, "nvarchar(max)", String.Format("nvarchar({0})", If(Length > 0, Length, 255)))
            End Select
        End Function

        Friend Shared Function FromRow(ByVal row As DataRow) As CLS_Template_Fields
            Dim field As New CLS_Template_Fields With {.Id = CInt(row("Id"))}
            For Each name As String In Columns
                Dim p As Reflection.PropertyInfo = GetType(CLS_Template_Fields).GetProperty(name)
                If Not IsDBNull(row(name)) Then p.SetValue(field, Convert.ChangeType(row(name), p.PropertyType), Nothing)
            Next
            Return field
        End Function

    End Class

End Namespace
