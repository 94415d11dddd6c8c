Namespace My.Resources

    ''' <summary>
    ''' The project's own resources.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property AssemblyName As String
            Get
                Return "LORVAVEX.MINETRA.WinForms"
            End Get
        End Property

    End Module

End Namespace
