Namespace CHK_NET.EntityObjects

    ''' <summary>
    ''' A project of the licence: its id and the SQL Server database that holds its data.
    ''' </summary>
    Public Class CLS_ProjectInfo
        Public Property Id As Integer
        Public Property ProjectName As String = ""
        Public Property Server As String = ""
        Public Property DbSystem As String = ""
        Public Property Username As String = ""
        Public Property Password As String = ""
    End Class

End Namespace
