-- Report COM_ReqEspeciales: the requisitions (type ID_REQ of the purchasing settings) of priority @TPOREQ dated from
-- @FHAINI to @FHAFIN, with their lines.
CREATE PROCEDURE [dbo].[SP_COM_ReqEspeciales]
    @FHAINI datetime,
    @FHAFIN datetime,
    @TPOREQ varchar(50)
AS
BEGIN
    SELECT e.NUM_DOC, e.FechaDocumento, e.ClaveDepartamen, e.NombreDepartame, e.Prioridad, e.Estatus, e.Uso,
           d.Codigo, d.Descripcion, d.Cantidad, d.Notas
    FROM COM_DocumentoGeneralENC e
    INNER JOIN COM_DocumentoGeneralDET d ON d.num_doc = e.NUM_DOC
    WHERE e.NUM_DOC > 0
      AND e.TipodeDocumento = (SELECT CAST(ID_REQ AS float) FROM COM_Config_GeneralENC WHERE NUM_DOC = 1)
      AND e.Prioridad = @TPOREQ
      AND e.FechaDocumento >= @FHAINI AND e.FechaDocumento < DATEADD(day, 1, @FHAFIN)
    ORDER BY e.FechaDocumento, e.NUM_DOC, d.idDet
END
