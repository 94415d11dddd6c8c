' Splits a string on a separator and returns the pieces one per nextToken call, giving an empty
' string once they run out, so that end is indistinguishable from an empty piece.
Option Strict On
Option Explicit On

Public Class CLS_Tokenizer
    Private s As String
    Private i As Integer
    Private sep As String = " "
    Private stokens() As String
    Public Sub init(ByVal st As String)
        s = st
        setSeparator(" ")
    End Sub

    Public Sub setSeparator(ByVal sp As String)
        sep = sp
        stokens = Split(s, sp)
        ' Resets the cursor to before the first piece; adjacent separators give empty pieces, so
        ' "a  b" yields a, "", b.
        i = -1
    End Sub

    Public Function nextToken() As String
        If i < UBound(stokens) Then
            i = i + 1
            nextToken = stokens(i)
        Else
            nextToken = ""
        End If
    End Function
End Class
