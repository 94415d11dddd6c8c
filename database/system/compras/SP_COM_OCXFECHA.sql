-- Report COM_OCXFECHA: the purchase orders (type ID_OC of the purchasing settings) dated from @FTRO1 to @FTRO2,
-- with their lines and the unit of each article (EPRODUCTENC: header table of book eProduct). The report runs
-- EXEC SP_COM_OCXFECHA @FTRO2,@FTRO1, so the final date comes first.
CREATE PROCEDURE [dbo].[SP_COM_OCXFECHA]
    @FTRO2 datetime,
    @FTRO1 datetime
AS
BEGIN
    SELECT e.NUM_DOC, e.OrdendeCompra, e.FechaDocumento, e.ClaveProveedor, e.NombreProveedor, e.Estatus, e.TotalSubTotal, e.TotalIVA, e.IEPS, e.GranTotal,
           d.Codigo, d.Descripcion, d.Cantidad, d.PrecioUnitario, d.SubTotal, p.Medida
    FROM COM_DocumentoGeneralENC e
    INNER JOIN COM_DocumentoGeneralDET d ON d.num_doc = e.NUM_DOC
    LEFT JOIN EPRODUCTENC p ON p.Clave = d.Codigo AND p.NUM_DOC > 0
    WHERE e.NUM_DOC > 0
      AND e.TipodeDocumento = (SELECT CAST(ID_OC AS float) FROM COM_Config_GeneralENC WHERE NUM_DOC = 1)
      AND e.FechaDocumento >= @FTRO1 AND e.FechaDocumento < DATEADD(day, 1, @FTRO2)
    ORDER BY e.FechaDocumento, e.NUM_DOC, d.idDet
END
