Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.BusinessLayer

    ''' <summary>
    ''' The Estuder menu (table dbMenu of the Estuder database): folders and the options that open a
    ''' book, subset, report, integrator or executable.
    ''' </summary>
    Public Class CLS_MENU

        ''' <summary>
        ''' The items under the criteria's ParentId with its ProgramCode and OptionName (those set).
        ''' </summary>
        Public Function FindBy(ByVal Criteria As CLS_MenuInfo) As List(Of CLS_MenuInfo)
            Dim dt As DataTable = CLS_Db.Table(Estuder(), "SELECT Id, ParentId, ProgramCode, OptionName FROM dbMenu WHERE ParentId = @ParentId AND (@ProgramCode = '' OR ProgramCode = @ProgramCode) AND (@OptionName = '' OR OptionName = @OptionName) ORDER BY Id",
                                               "@ParentId", Criteria.ParentId, "@ProgramCode", If(Criteria.ProgramCode, ""), "@OptionName", If(Criteria.OptionName, ""))
            Return (From r As DataRow In dt.Rows Select New CLS_MenuInfo With {.Id = CInt(r("Id")), .ParentId = CInt(r("ParentId")), .ProgramCode = r("ProgramCode").ToString(), .OptionName = r("OptionName").ToString()}).ToList()
        End Function

        ''' <summary>
        ''' Adds a folder; returns its id.
        ''' </summary>
        Public Function CreateMenuItem(ByVal ParentId As Integer, ByVal Name As String, ByVal Description As String, ByVal ProgramCode As String) As Integer
            Return Insert(ParentId, Name, Description, "FOLDER", 0, Nothing, Nothing, Nothing, Nothing, ProgramCode)
        End Function

        ''' <summary>
        ''' Adds an option that opens the element Kind ("BOOK", "SUBSET", "REPORTE", "INTEGRADOR") with id TargetId.
        ''' </summary>
        Public Function CreateMenuOption(ByVal ParentId As Integer, ByVal Name As String, ByVal Description As String, ByVal Kind As String, ByVal TargetId As Integer,
                                         ByVal Icon As Byte(), ByVal HelpUrl As String, ByVal ProgramCode As String) As Integer
            Return Insert(ParentId, Name, Description, Kind, TargetId, Nothing, Nothing, Icon, HelpUrl, ProgramCode)
        End Function

        ''' <summary>
        ''' Adds an option that runs an executable with its arguments (&amp;USR, &amp;PASS stand for the user's).
        ''' </summary>
        Public Function CreateMenuOption(ByVal ParentId As Integer, ByVal Name As String, ByVal Description As String, ByVal Kind As String, ByVal Executable As String,
                                         ByVal Arguments As String, ByVal Icon As Byte(), ByVal HelpUrl As String, ByVal ProgramCode As String) As Integer
            Return Insert(ParentId, Name, Description, Kind, 0, Executable, Arguments, Icon, HelpUrl, ProgramCode)
        End Function

        Private Function Insert(ByVal ParentId As Integer, ByVal Name As String, ByVal Description As String, ByVal Kind As String, ByVal TargetId As Integer,
                                ByVal Executable As String, ByVal Arguments As String, ByVal Icon As Byte(), ByVal HelpUrl As String, ByVal ProgramCode As String) As Integer
            Return CInt(CLS_Db.Scalar(Estuder(), "INSERT INTO dbMenu (ParentId, OptionName, Description, Kind, TargetId, Executable, Arguments, Icon, HelpUrl, ProgramCode) VALUES (@ParentId, @Name, @Description, @Kind, @TargetId, @Executable, @Arguments, @Icon, @HelpUrl, @ProgramCode); SELECT CAST(SCOPE_IDENTITY() AS int)",
                                      "@ParentId", ParentId, "@Name", Name, "@Description", Description, "@Kind", Kind, "@TargetId", TargetId, "@Executable", Executable,
                                      "@Arguments", Arguments, "@Icon", If(CType(Icon, Object), DBNull.Value), "@HelpUrl", HelpUrl, "@ProgramCode", ProgramCode))
        End Function

        Friend Shared Function Estuder() As String
            Return LORVAVEX.PROCNASA.GLOBAL.CONFIG.EstuderConnectionString
        End Function

    End Class

    ''' <summary>
    ''' The ribbon of the menu (table dbRibbonConfiguration of the Estuder database).
    ''' </summary>
    Public Class CLS_RibbonConfiguration

        ''' <summary>
        ''' The ribbon entries (Id, Description, ProgramCode, ParentId, ItemType).
        ''' </summary>
        Public Function GetSimpleTable() As DataTable
            Return CLS_Db.Table(CLS_MENU.Estuder(), "SELECT Id, Description, ProgramCode, ParentId, ItemType FROM dbRibbonConfiguration ORDER BY Id")
        End Function

        ''' <summary>
        ''' Adds a tab (ItemType 0) or a group (1); returns its id.
        ''' </summary>
        Public Function InsertParent(ByVal Info As CLS_RibbonConfigurationInfo) As Integer
            Return Insert(Info)
        End Function

        ''' <summary>
        ''' Adds a button (ItemType 2) that opens menu option MenuOptionId.
        ''' </summary>
        Public Sub InsertChild(ByVal Info As CLS_RibbonConfigurationInfo)
            Insert(Info)
        End Sub

        ''' <summary>
        ''' The menu options a button can open: id, label and, as Opcion, the option's name.
        ''' </summary>
        Public Function GetOptionMenu() As DataTable
            Return CLS_Db.Table(CLS_MENU.Estuder(), "SELECT Id, OptionName AS Descripcion, OptionName AS Opcion FROM dbMenu WHERE Kind <> 'FOLDER' ORDER BY Id")
        End Function

        Private Function Insert(ByVal Info As CLS_RibbonConfigurationInfo) As Integer
            Return CInt(CLS_Db.Scalar(CLS_MENU.Estuder(), "INSERT INTO dbRibbonConfiguration (ParentId, Description, MenuOptionId, [Order], ItemType, ProgramCode) VALUES (@ParentId, @Description, @MenuOptionId, @Order, @ItemType, @ProgramCode); SELECT CAST(SCOPE_IDENTITY() AS int)",
                                      "@ParentId", Info.ParentId, "@Description", Info.Descripcion, "@MenuOptionId", If(Info.MenuOptionId > 0, CType(Info.MenuOptionId, Object), DBNull.Value),
                                      "@Order", Info.Order, "@ItemType", Info.ItemType, "@ProgramCode", Info.ProgramCode))
        End Function

    End Class

    ''' <summary>
    ''' The client's settings (table dbClientConfiguration of the Estuder database, one row).
    ''' </summary>
    Public Class CLS_ClientConfiguration

        ''' <summary>
        ''' The settings; empty ones when none are stored.
        ''' </summary>
        Public Function GetConfig() As CLS_EstuderConfigurationInfo
            Dim dt As DataTable = CLS_Db.Table(CLS_MENU.Estuder(), "SELECT TOP 1 * FROM dbClientConfiguration ORDER BY Id")
            If dt.Rows.Count = 0 Then Return New CLS_EstuderConfigurationInfo
            Dim r As DataRow = dt.Rows(0)
            Return New CLS_EstuderConfigurationInfo With {.ClientName = r("ClientName").ToString(), .SmtpServer = r("SmtpServer").ToString(),
                .SmtpPort = If(IsDBNull(r("SmtpPort")), 25, CInt(r("SmtpPort"))), .SmtpLogin = r("SmtpLogin").ToString(), .SmtpPass = r("SmtpPass").ToString(),
                .SmtpSSL = Not IsDBNull(r("SmtpSSL")) AndAlso CBool(r("SmtpSSL"))}
        End Function

        ''' <summary>
        ''' Records the image file the desktop shows as background.
        ''' </summary>
        Public Sub InstallBackgroundImage(ByVal Path As String)
            If CLS_Db.Execute(CLS_MENU.Estuder(), "UPDATE dbClientConfiguration SET BackgroundImage = @Path", "@Path", Path) = 0 Then
                CLS_Db.Execute(CLS_MENU.Estuder(), "INSERT INTO dbClientConfiguration (BackgroundImage) VALUES (@Path)", "@Path", Path)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The variables a process can pass for each kind of element (table dbModuleVariables), as the
    ''' parameter builder (008 xEBC760010) lists them: the kind as MODULE_NAME, the name as VAR_NAME.
    ''' </summary>
    Public Class CLS_ModuleVariablesBAL

        Public Property ConnectionString As String

        Public Function GetSimpleHelpTable(ByVal Kind As String) As DataTable
            Return CLS_Db.Table(If(ConnectionString, CLS_MENU.Estuder()), "SELECT Kind AS MODULE_NAME, Name AS VAR_NAME, Description FROM dbModuleVariables WHERE Kind = @Kind ORDER BY Name", "@Kind", Kind)
        End Function

    End Class

End Namespace
