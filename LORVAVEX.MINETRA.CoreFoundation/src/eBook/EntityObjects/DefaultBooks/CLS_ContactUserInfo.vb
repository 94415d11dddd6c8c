Namespace eBook.EntityObjects.DefaultBooks

    ''' <summary>
    ''' A contact of a client who signs in to the kiosk (a document of book eEndUser).
    ''' </summary>
    Public Class CLS_ContactUserInfo
        Public Property Name As String = ""
        Public Property UserName As String = ""
        Public Property Password As String = ""
        Public Property Email As String = ""
    End Class

End Namespace
