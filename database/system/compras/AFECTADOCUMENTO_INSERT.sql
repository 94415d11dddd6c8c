-- A new purchase document takes the next folio of its document type (COM_TipoDocumento.NextFolio) as its
-- folio (OrdendeCompra), and that type's next folio moves on by one.
CREATE TRIGGER [dbo].[AFECTADOCUMENTO_INSERT] ON [dbo].[COM_DocumentoGeneralENC]
AFTER INSERT
AS
BEGIN
    UPDATE COM_DocumentoGeneralENC
    SET OrdendeCompra = (SELECT CAST(CAST(t.NextFolio AS int) AS varchar(20)) FROM COM_TipoDocumentoENC t
                         WHERE t.NUM_DOC > 0 AND t.TipodeDocumento = COM_DocumentoGeneralENC.TipodeDocumento)
    WHERE CVE_ENC IN (SELECT CVE_ENC FROM inserted)
    UPDATE COM_TipoDocumentoENC SET NextFolio = NextFolio + 1
    WHERE NUM_DOC > 0 AND TipodeDocumento IN (SELECT TipodeDocumento FROM inserted)
END
