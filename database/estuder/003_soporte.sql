-- The support user: the mail editor (008 xFrmMailTemplate, Enviar) addresses its messages to the user
-- named "USUARIO LORVAVEX". Its password is no word anyone signs in with.
INSERT INTO dbUsuarios (Login, Password, Nombre, Correo, Iniciales) VALUES ('soporte', '7f3c9e1ab25d48c6a0e4b9d17c62f8e5', 'USUARIO LORVAVEX', NULL, 'UL')
GO
