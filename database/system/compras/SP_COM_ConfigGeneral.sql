-- Report COM_ConfiguracionGeneral: the purchasing settings row (book COM_Config_General).
CREATE PROCEDURE [dbo].[SP_COM_ConfigGeneral]
AS
BEGIN
    SELECT * FROM COM_Config_GeneralENC WHERE NUM_DOC > 0
END
