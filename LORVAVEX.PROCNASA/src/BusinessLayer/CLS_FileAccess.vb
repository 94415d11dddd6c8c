Namespace BusinessLayer

    ''' <summary>
    ''' Whole-file reads and writes.
    ''' </summary>
    Public Class CLS_FileAccess

        ''' <summary>
        ''' Reads the stream from its current position to its end.
        ''' </summary>
        Public Shared Function GetStreamAsByteArray(ByVal stream As IO.Stream) As Byte()
            Using buffer As New IO.MemoryStream()
                stream.CopyTo(buffer)
                Return buffer.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Creates or overwrites the file with these bytes.
        ''' </summary>
        Public Shared Sub WriteFile(ByVal fileName As String, ByVal data As Byte())
            IO.File.WriteAllBytes(fileName, data)
        End Sub

        Public Shared Function ReadTextFile(ByVal fileName As String) As String
            Return IO.File.ReadAllText(fileName)
        End Function

        ''' <summary>
        ''' Creates or overwrites the file with the text, in UTF-8.
        ''' </summary>
        Public Shared Sub WriteTextFile(ByVal fileName As String, ByVal text As String)
            IO.File.WriteAllText(fileName, text, System.Text.Encoding.UTF8)
        End Sub

    End Class

End Namespace
