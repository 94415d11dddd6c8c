-- Reports COM_DocumentoGeneralID and COM_FormatoOC: one purchase document (@NUM_DOC) with its lines.
CREATE PROCEDURE [dbo].[SP_COM_DocumentoGeneralID]
    @NUM_DOC int
AS
BEGIN
    SELECT e.*, d.Codigo, d.Descripcion, d.Cantidad, d.PrecioUnitario, d.SubTotal, d.PorcIVA, d.ValorIVA, d.PorcIEPS, d.ValorIEPS, d.Notas
    FROM COM_DocumentoGeneralENC e
    LEFT JOIN COM_DocumentoGeneralDET d ON d.num_doc = e.NUM_DOC
    WHERE e.NUM_DOC = @NUM_DOC
    ORDER BY d.idDet
END
