Namespace eBook.EntityObjects

    ''' <summary>
    ''' A book of the registry (dbconf_bloq/dbmaestra): its id (cve_bloq), key (des_bloq), tables and
    ''' template. A part sets Name, Description and, when it wants them so named, the table names.
    ''' </summary>
    Public Class CLS_BookInfo
        Public Property Id As Integer
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property HeaderTableName As String = ""
        Public Property DetailTableName As String = ""
        Public Property TemplateId As Integer
    End Class

    ''' <summary>
    ''' A help (lookup) or binding definition: the table and the two columns it lists (table dbTAB_EST).
    ''' </summary>
    Public Class CLS_TabEstInfo
        Public Enum eStatus
            Inactive = 0
            Inactivo = 0
            Active = 1
            Activo = 1
        End Enum

        Public Property Id As Integer
        Public Property Code As String
        Public Property Description As String
        Public Property TableName As String
        Public Property Field1 As String
        Public Property Field2 As String
        Public Property Header1 As String
        Public Property Header2 As String
        Public Property Status As eStatus = eStatus.Active
    End Class

End Namespace
