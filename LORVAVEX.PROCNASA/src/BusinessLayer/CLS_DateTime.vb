Imports System.Globalization

Namespace BusinessLayer

    ''' <summary>
    ''' Dates written in text files: the accepted formats are the current culture's short date
    ''' (with or without the time) and the ISO forms yyyy-MM-dd, yyyy-MM-ddTHH:mm:ss and yyyyMMdd.
    ''' </summary>
    Public Class CLS_DateTime

        Private Shared Function Formats() As String()
            Dim shortDate As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            Return {shortDate, shortDate & " HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd"}
        End Function

        ''' <summary>
        ''' The date in one of the accepted formats; throws FormatException otherwise.
        ''' </summary>
        Public Shared Function ParseExact(ByVal text As String) As Date
            Return Date.ParseExact(If(text, "").Trim(), Formats(), CultureInfo.CurrentCulture, DateTimeStyles.None)
        End Function

        ''' <summary>
        ''' The accepted formats, for messages.
        ''' </summary>
        Public Shared Function GetCurrentDateFormats() As String
            Return String.Join(", ", Formats())
        End Function

    End Class

End Namespace
