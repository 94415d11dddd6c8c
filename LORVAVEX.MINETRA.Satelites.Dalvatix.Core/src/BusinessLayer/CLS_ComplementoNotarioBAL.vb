Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The notary public complement of the issued vouchers (book eFact_ComplementoNotario): one
    ''' document per voucher, joined to it by its book, number and UUID, with the notarial
    ''' instrument, the property, the notary and the parties of the operation.
    ''' </summary>
    Public Class CLS_ComplementoNotarioBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_ComplementoNotario", "Complemento Notarios Públicos", "ComprobanteBookId:NUMERO", "ComprobanteId:NUMERO",
            "UUID", "FolioSeries", "FolioNumber:NUMERO", "NumInstrumentoNotarial:NUMERO", "FechaInstNotarial:FECHA", "MontoOperacion:NUMERO", "Subtotal:NUMERO",
            "IVA:NUMERO", "TipoInmueble", "Calle", "Municipio", "Estado", "Pais", "CodigoPostal", "CURPNotario", "NumNotaria:NUMERO", "EntidadFederativa",
            "NombreEnajenante", "RFCEnajenante", "CURPEnajenante", "NombreAdquiriente", "RFCAdquiriente", "CURPAdquiriente")

        Public Function BookId() As Integer
            Return m_Book.Book().Id
        End Function

        ''' <summary>
        ''' The number of the voucher's complement; a new one, joined to the voucher, when it has none.
        ''' </summary>
        Public Function GetComplemento(ByVal Info As CLS_ComprobanteInfo) As Integer
            Dim found As DataTable = m_Book.Rows("ComprobanteBookId = @Book AND ComprobanteId = @Id", "@Book", Info.ComprobanteBookId, "@Id", Info.Id)
            If found.Rows.Count > 0 Then Return CInt(found.Rows(0)("NUM_DOC"))
            Return m_Book.Save(m_Book.Values(New With {.ComprobanteBookId = Info.ComprobanteBookId, .ComprobanteId = Info.Id, .UUID = Info.UUID,
                                                       .FolioSeries = Info.FolioSeries, .FolioNumber = Info.FolioNumber}), 0)
        End Function

    End Class

End Namespace
