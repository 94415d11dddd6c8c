-- Users of the program (CLS_USUARIO, Funciones.login_/ChPass_). One sample user for tries: login prueba,
-- password prueba. The messages addressed to them are dbABCPMensajes (002_menu.sql).
CREATE TABLE dbUsuarios (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Login nvarchar(50) NOT NULL UNIQUE,
    Password nvarchar(50) NOT NULL,
    Nombre nvarchar(100) NOT NULL,
    Correo nvarchar(100) NULL,
    Iniciales nvarchar(10) NULL
)
GO
INSERT INTO dbUsuarios (Login, Password, Nombre, Correo, Iniciales) VALUES ('prueba', 'prueba', 'Usuario de prueba', NULL, 'UP')
GO
