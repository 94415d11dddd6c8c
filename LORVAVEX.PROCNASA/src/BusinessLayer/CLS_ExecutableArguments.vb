Namespace BusinessLayer

    Public Class CLS_ExecutableArguments

        ''' <summary>
        ''' The value of the argument "KEY=value" for this key (the key compared without case), or
        ''' an empty string when no argument has it.
        ''' </summary>
        Public Shared Function ArgumentRequest(ByVal arguments As IEnumerable(Of String), ByVal key As String) As String
            For Each argument As String In arguments
                Dim equals As Integer = argument.IndexOf("="c)
                If equals > 0 AndAlso argument.Substring(0, equals).Trim().Equals(key, StringComparison.OrdinalIgnoreCase) Then
                    Return argument.Substring(equals + 1).Trim()
                End If
            Next
            Return ""
        End Function

    End Class

End Namespace
