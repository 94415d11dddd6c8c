-- The Estuder menu and ribbon, the client's settings, the variables of the processes and the users' messages
-- (LORVAVEX.MINETRA.CoreFoundation.Estuder, .ABCP).

CREATE TABLE dbMenu (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ParentId int NOT NULL DEFAULT 0,
    OptionName nvarchar(255) NULL,
    Description nvarchar(255) NULL,
    Kind nvarchar(20) NOT NULL,
    TargetId int NULL,
    Executable nvarchar(255) NULL,
    Arguments nvarchar(255) NULL,
    Icon varbinary(max) NULL,
    HelpUrl nvarchar(255) NULL,
    ProgramCode nvarchar(100) NULL
)
GO
CREATE TABLE dbRibbonConfiguration (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ParentId int NOT NULL DEFAULT 0,
    Description nvarchar(255) NULL,
    MenuOptionId bigint NULL,
    [Order] int NULL,
    ItemType int NOT NULL,
    ProgramCode nvarchar(100) NULL
)
GO
CREATE TABLE dbClientConfiguration (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ClientName nvarchar(255) NULL,
    SmtpServer nvarchar(255) NULL,
    SmtpPort int NULL,
    SmtpLogin nvarchar(255) NULL,
    SmtpPass nvarchar(255) NULL,
    SmtpSSL bit NULL,
    BackgroundImage nvarchar(500) NULL
)
GO
CREATE TABLE dbModuleVariables (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Kind nvarchar(20) NOT NULL,
    Name nvarchar(128) NOT NULL,
    Description nvarchar(255) NULL
)
GO
CREATE TABLE dbABCPMensajes (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SenderName nvarchar(255) NULL,
    SenderId int NULL,
    DestinationId int NULL,
    DestinoMails nvarchar(500) NULL,
    InitialDate datetime NULL,
    Asunto nvarchar(500) NULL,
    HTMLField nvarchar(max) NULL,
    MessageType int NULL,
    NeedReadConfirmation bit NULL,
    Status int NULL
)
GO
