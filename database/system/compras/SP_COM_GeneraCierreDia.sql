-- Purchasing day close: the open documents of the system date and before become definitive (an open purchase
-- order is no longer completed by later authorizations) and the system date of the purchasing settings moves on
-- one day.
CREATE PROCEDURE [dbo].[SP_COM_GeneraCierreDia]
AS
BEGIN
    UPDATE COM_DocumentoGeneralENC SET Definitiva = 1
    WHERE NUM_DOC > 0 AND isnull(Definitiva, 0) = 0
      AND FechaDocumento < DATEADD(day, 1, (SELECT CAST(CAST(fhaSistema AS date) AS datetime) FROM COM_Config_GeneralENC WHERE NUM_DOC = 1))
    UPDATE COM_Config_GeneralENC SET fhaSistema = DATEADD(day, 1, fhaSistema) WHERE NUM_DOC = 1
END
