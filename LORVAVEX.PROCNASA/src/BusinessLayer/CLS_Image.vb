Namespace BusinessLayer

    Public Class CLS_Image

        ''' <summary>
        ''' The picture encoded in the given format.
        ''' </summary>
        Public Shared Function ConvertImageToByteArray(ByVal picture As Image, ByVal format As System.Drawing.Imaging.ImageFormat) As Byte()
            Using buffer As New IO.MemoryStream()
                picture.Save(buffer, format)
                Return buffer.ToArray()
            End Using
        End Function

    End Class

End Namespace
