Namespace eBook.BusinessLayer

    ''' <summary>
    ''' The installer of a module: its name, description, icon, address and the books it declares.
    ''' ExecuteAssemblyBookStructure creates or updates each of those books; each book verified adds a
    ''' row (its key) to ProgressTable.
    ''' </summary>
    Public Class CLS_AssemblyStructure

        Public ReadOnly Property ProgressTable As New DataTable("Progreso")

        Public Sub New()
            ProgressTable.Columns.Add("Paso", GetType(String))
        End Sub

        Public Overridable Function ExecuteAssemblyBookStructure() As Integer
            Dim books As List(Of CLS_BookStructure) = GetDefaultBookStruct()
            If books Is Nothing Then Return 0
            Dim bookBAL As New CLS_Book
            For Each struct As CLS_BookStructure In books
                Dim result As Boolean
                bookBAL.VerifyBookStruct(struct, result)
                ProgressTable.Rows.Add(struct.Book.Name)
            Next
            Return 0
        End Function

        Public Overridable Function GetAssemblyDescription() As String
            Return ""
        End Function

        Public Overridable Function GetAssemblyIcon() As System.Drawing.Image
            Return Nothing
        End Function

        Public Overridable Function GetAssemblyName() As String
            Return ""
        End Function

        Public Overridable Function GetAssemblyUrl() As String
            Return ""
        End Function

        Public Overridable Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
            Return New List(Of CLS_BookStructure)
        End Function

    End Class

End Namespace
