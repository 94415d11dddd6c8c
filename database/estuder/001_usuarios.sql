-- Users of the program (CLS_USUARIO, Funciones.login_/ChPass_) and the messages addressed to them
-- (Funciones.Mensajes_). One sample user for tries: login prueba, password prueba.
CREATE TABLE dbUsuarios (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Login nvarchar(50) NOT NULL UNIQUE,
    Password nvarchar(50) NOT NULL,
    Nombre nvarchar(100) NOT NULL,
    Correo nvarchar(100) NULL,
    Iniciales nvarchar(10) NULL
)
GO
CREATE TABLE dbMensajes (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SenderId int NOT NULL,
    SenderName nvarchar(100) NULL,
    DestinationId int NOT NULL,
    DestinoMails nvarchar(500) NULL,
    InitialDate datetime NOT NULL,
    Asunto nvarchar(200) NULL,
    HTMLField nvarchar(max) NULL,
    MessageType int NOT NULL DEFAULT 0,
    NeedReadConfirmation bit NOT NULL DEFAULT 0,
    Status int NOT NULL DEFAULT 0
)
GO
INSERT INTO dbUsuarios (Login, Password, Nombre, Correo, Iniciales) VALUES ('prueba', 'prueba', 'Usuario de prueba', NULL, 'UP')
GO
