Namespace Estuder.EntityObjects

    ''' <summary>
    ''' A menu item of the Estuder menu (a folder or an option).
    ''' </summary>
    Public Class CLS_MenuInfo
        Public Property Id As Integer
        Public Property ParentId As Integer
        Public Property ProgramCode As String
        Public Property OptionName As String
    End Class

    ''' <summary>
    ''' An entry of the ribbon configuration: ItemType 0 tab, 1 group, 2 button (of menu option MenuOptionId).
    ''' </summary>
    Public Class CLS_RibbonConfigurationInfo
        Public Property Descripcion As String = ""
        Public Property ParentId As Integer
        Public Property Order As Integer
        Public Property ItemType As Integer
        Public Property ProgramCode As String = ""
        Public Property MenuOptionId As Integer
    End Class

    ''' <summary>
    ''' The client's settings: its name and the mail server the program sends through.
    ''' </summary>
    Public Class CLS_EstuderConfigurationInfo
        Public Property ClientName As String = ""
        Public Property SmtpServer As String = ""
        Public Property SmtpPort As Integer = 25
        Public Property SmtpLogin As String = ""
        Public Property SmtpPass As String = ""
        Public Property SmtpSSL As Boolean
    End Class

    Public Class CLS_OptionTypeInfo
        ''' <summary>
        ''' The kinds of element a menu option or a process opens.
        ''' </summary>
        Public Enum eMinetraElement
            BOOK
            VIEW
            Report
            Datacube
            Subset
            Integrator
            Procedimiento
            Listings
            GPX
            Excecutable
            Process
        End Enum
    End Class

End Namespace
