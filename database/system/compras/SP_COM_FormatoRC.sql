-- Report COM_FormatoRC: a purchase requisition (@NUM_DOC) with its lines and the unit of each article
-- (EPRODUCTENC is replaced by the header table of book eProduct before the script runs).
CREATE PROCEDURE [dbo].[SP_COM_FormatoRC]
    @NUM_DOC int
AS
BEGIN
    SELECT e.NUM_DOC, e.FechaDocumento, e.FechaEntrega, e.ClaveDepartamen, e.NombreDepartame, e.Prioridad, e.Uso, e.Observaciones1,
           d.Codigo, d.Descripcion, d.Cantidad, d.CantAutCompra, d.FolioProveedor, d.Notas, p.Medida
    FROM COM_DocumentoGeneralENC e
    INNER JOIN COM_DocumentoGeneralDET d ON d.num_doc = e.NUM_DOC
    LEFT JOIN EPRODUCTENC p ON p.Clave = d.Codigo AND p.NUM_DOC > 0
    WHERE e.NUM_DOC = @NUM_DOC
    ORDER BY d.idDet
END
