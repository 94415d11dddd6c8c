-- The book registry of the eBook framework (LORVAVEX.MINETRA.CoreFoundation): each book (dbconf_bloq) with its
-- tables (dbmaestra), the templates of its fields, and the helps (lookups). The books' own tables are created by
-- the code that declares them (CLS_Book.VerifyBookStruct), not here.

CREATE TABLE dbconf_bloq (
    cve_bloq int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    des_bloq nvarchar(128) NOT NULL,
    descripcion nvarchar(255) NULL,
    ensamblado nvarchar(128) NULL,
    estatus char(1) NOT NULL DEFAULT 'A',
    fol_init int NOT NULL DEFAULT 1,
    fol_act varchar(20) NOT NULL DEFAULT '1',
    id_template int NULL
)
GO
CREATE TABLE dbmaestra (
    cve_bloq int NOT NULL PRIMARY KEY,
    tab_enc nvarchar(128) NOT NULL,
    tab_det nvarchar(128) NULL
)
GO
CREATE TABLE dbtemplates (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Name nvarchar(255) NOT NULL,
    Description nvarchar(255) NULL,
    BookId int NOT NULL DEFAULT 0,
    ParentTemplate int NOT NULL DEFAULT 0
)
GO
CREATE TABLE dbtemplate_fields (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TemplateId int NOT NULL,
    FieldName nvarchar(128) NOT NULL,
    SectionType nchar(1) NOT NULL DEFAULT 'E',
    FieldType nvarchar(20) NULL,
    Description nvarchar(255) NULL,
    Documentation nvarchar(1000) NULL,
    BaseField int NULL,
    Coord_X int NULL,
    Coord_Y int NULL,
    Width int NULL,
    Length int NULL,
    TabIndex int NULL,
    Hide bit NULL,
    isMandatory bit NULL,
    Read_Only bit NULL,
    [Unique] bit NULL,
    ActualizaChecka bit NULL,
    isKeyField bit NULL,
    Letter nvarchar(10) NULL,
    DefaultValue nvarchar(255) NULL,
    HelpId int NULL,
    BindingField nvarchar(128) NULL,
    BindingTable int NULL,
    SpecialValidation nvarchar(128) NULL
)
GO
CREATE TABLE dbTAB_EST (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Code nvarchar(128) NULL,
    Description nvarchar(255) NULL,
    TableName nvarchar(128) NULL,
    Field1 nvarchar(128) NULL,
    Field2 nvarchar(128) NULL,
    Header1 nvarchar(128) NULL,
    Header2 nvarchar(128) NULL,
    Status int NOT NULL DEFAULT 1
)
GO
CREATE TABLE dbFileAttach (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ProgramSec nvarchar(128) NOT NULL,
    IdSec int NOT NULL,
    AttachDate datetime NULL,
    FileName nvarchar(255) NULL,
    FileData varbinary(max) NULL,
    ContentType nvarchar(100) NULL
)
GO
