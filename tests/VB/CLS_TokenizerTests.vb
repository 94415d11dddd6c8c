Imports LORVAVEX.MINETRA.WinForms

''' <summary>
''' 008 CLS_Tokenizer: cuts a string into tokens by a separator.
''' </summary>
Public Class CLS_TokenizerTests

    <Fact>
    Public Sub DevuelveCadaTokenYVacioAlFinal()
        Dim t As New CLS_Tokenizer
        t.init("RFC|SERIE|FOLIO")
        t.setSeparator("|")
        Assert.Equal("RFC", t.nextToken())
        Assert.Equal("SERIE", t.nextToken())
        Assert.Equal("FOLIO", t.nextToken())
        Assert.Equal("", t.nextToken())
    End Sub

End Class
