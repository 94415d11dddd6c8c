Namespace Classes

    ''' <summary>
    ''' The permission flags of the signed-in user, by number. A flag never set reads False.
    ''' </summary>
    Public Class CLS_PERMISOS

        Private ReadOnly _flags As New Dictionary(Of Integer, Boolean)

        Default Public Property Item(ByVal index As Integer) As Boolean
            Get
                Return _flags.ContainsKey(index) AndAlso _flags(index)
            End Get
            Set(ByVal value As Boolean)
                _flags(index) = value
            End Set
        End Property

    End Class

End Namespace
