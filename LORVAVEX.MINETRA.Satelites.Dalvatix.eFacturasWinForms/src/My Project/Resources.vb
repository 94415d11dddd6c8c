Namespace My.Resources

    ''' <summary>
    ''' The project's own resources: the pictures of the CFD import grid's check column (valid,
    ''' invalid, disabled), blank placeholders of the missing images.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property Check As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Error1 As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Disable As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

    End Module

End Namespace
