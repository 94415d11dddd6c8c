-- Purchasing day opening: the system date of the purchasing settings becomes @Fecha.
CREATE PROCEDURE [dbo].[SP_COM_GeneraAperturaDia]
    @Fecha datetime
AS
BEGIN
    UPDATE COM_Config_GeneralENC SET fhaSistema = @Fecha WHERE NUM_DOC = 1
END
