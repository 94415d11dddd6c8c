Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace Common.DataLayer

    ''' <summary>
    ''' One column value of a book document, as Functions.InsertinBook/UpdateinBook take it. The value
    ''' is converted to the column's own type when it is written.
    ''' </summary>
    Public Class CLS_FieldValues

        Public Property FieldName As String
        Public Property Value As Object
        Public Property Type As ModEnums.FieldType

        Public Sub New(ByVal FieldName As String, ByVal Value As Object)
            Me.New(FieldName, Value, ModEnums.FieldType.Texto)
        End Sub

        Public Sub New(ByVal FieldName As String, ByVal Value As Object, ByVal Type As ModEnums.FieldType)
            Me.FieldName = FieldName
            Me.Value = Value
            Me.Type = Type
        End Sub

    End Class

End Namespace
