Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace BusinessLayer

    Public Class CLS_RegEx

        ''' <summary>
        ''' Takes the accents off the letters (á becomes a, ñ becomes n), then keeps only the
        ''' characters listed in the bracketed class keptCharacters, e.g. "[&amp;^_@|a-zA-Z0-9 ,./-]".
        ''' A '^' in the class is one more kept character.
        ''' </summary>
        Public Shared Function CleanDiacritics(ByVal text As String, ByVal keptCharacters As String) As String
            Dim plain As New StringBuilder
            For Each c As Char In If(text, "").Normalize(NormalizationForm.FormD)
                If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then plain.Append(c)
            Next
            Dim listed As String = keptCharacters.Trim()
            If listed.StartsWith("[") AndAlso listed.EndsWith("]") Then listed = listed.Substring(1, listed.Length - 2)
            Return Regex.Replace(plain.ToString().Normalize(NormalizationForm.FormC), "[^" & listed & "]", "")
        End Function

    End Class

End Namespace
