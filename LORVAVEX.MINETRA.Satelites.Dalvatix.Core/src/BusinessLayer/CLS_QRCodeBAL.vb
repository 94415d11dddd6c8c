Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The QR code printed on a voucher (a PNG image) and the voucher it belongs to.
    ''' </summary>
    Public Class CLS_QRCodeInfo
        Public Property Id As Integer
        Public Property ComprobanteBookId As Integer
        Public Property ComprobanteId As Integer
        Public Property Direction As CLS_ComprobanteInfo.eCFDDirection
        Public Property QRCode As Byte()
    End Class

    ''' <summary>
    ''' The vouchers' QR codes (book eFact_QRCode, table eFact_QRCode; the image kept as base64 text).
    ''' The code carries the SAT's verification data: ?re=issuer RFC&amp;rr=receiver RFC&amp;tt=total
    ''' (17 digits, 6 decimals)&amp;id=UUID, made with the QRCoder package.
    ''' </summary>
    Public Class CLS_QRCodeBAL

        Friend Const BookKey As String = "eFact_QRCode"

        Private Shared Function Book() As CLS_DalvatixBook
            Return New CLS_DalvatixBook(BookKey, "Códigos QR", "ComprobanteBookId:NUMERO", "ComprobanteId:NUMERO", "Direction:NUMERO", "QRCode:MEMO") With
                {.HeaderTableName = BookKey, .DetailTableName = BookKey & "DET"}
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book().GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Adds the fields it lacks to the QR codes' book.
        ''' </summary>
        Public Shared Sub AlterTableFieldQRCode()
            Book().Verify()
        End Sub

        ''' <summary>
        ''' Creates, when missing, the procedure the reports read a voucher's QR code with:
        ''' usp_GetQRCode @ComprobanteBookId, @ComprobanteId.
        ''' </summary>
        Public Sub VerifyQRCodeProcedure()
            Book().Book()
            If LORVAVEX.PROCNASA.DataAccess.SqlHelper.StoreProcedureExists("usp_GetQRCode") Then Exit Sub
            CLS_Sql.Execute(Nothing, "CREATE PROCEDURE usp_GetQRCode @ComprobanteBookId int, @ComprobanteId int AS" & vbLf &
                            "SELECT QRCode FROM eFact_QRCode WHERE ComprobanteBookId = @ComprobanteBookId AND ComprobanteId = @ComprobanteId")
        End Sub

        ''' <summary>
        ''' The QR code of a withholding voucher; Nothing when it has no fiscal folio (UUID).
        ''' </summary>
        Public Function BuildQRCode(ByVal Retencion As CLS_RetencionInfo) As Byte()
            Dim r As CLS_RetencionesInfo = Retencion.Retenciones
            If String.IsNullOrEmpty(r.UUID) Then Return Nothing
            Return Build(r.RfcEmisor, r.RfcReceptor, r.MontoTotOperacion, r.UUID)
        End Function

        ''' <summary>
        ''' Stores the QR code of a voucher; returns its id.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_QRCodeInfo) As Integer
            Dim b As CLS_DalvatixBook = Book()
            Info.Id = b.Save(New List(Of CLS_FieldValues) From {New CLS_FieldValues("ComprobanteBookId", Info.ComprobanteBookId), New CLS_FieldValues("ComprobanteId", Info.ComprobanteId),
                                                                 New CLS_FieldValues("Direction", CInt(Info.Direction)), New CLS_FieldValues("QRCode", Convert.ToBase64String(Info.QRCode))}, 0)
            Return Info.Id
        End Function

        ''' <summary>
        ''' Builds and stores the QR code of an issued voucher that has a fiscal folio.
        ''' </summary>
        Public Sub BuildAndInsertQRCode(ByVal Info As CLS_ComprobanteInfo)
            If Info Is Nothing OrElse String.IsNullOrEmpty(Info.UUID) Then Exit Sub
            Save(New CLS_QRCodeInfo With {.ComprobanteBookId = Info.ComprobanteBookId, .ComprobanteId = Info.Id, .Direction = CLS_ComprobanteInfo.eCFDDirection.Emitidas,
                                          .QRCode = Build(Info.EmisorRFC, Info.ReceptorRfc, Info.Total, Info.UUID)})
        End Sub

        Friend Shared Function Text(ByVal Emisor As String, ByVal Receptor As String, ByVal Total As Decimal, ByVal UUID As String) As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "?re={0}&rr={1}&tt={2:0000000000.000000}&id={3}", Emisor, Receptor, Total, UUID)
        End Function

        Private Shared Function Build(ByVal Emisor As String, ByVal Receptor As String, ByVal Total As Decimal, ByVal UUID As String) As Byte()
            Using generator As New QRCoder.QRCodeGenerator()
                Using data As QRCoder.QRCodeData = generator.CreateQrCode(Text(Emisor, Receptor, Total, UUID), QRCoder.QRCodeGenerator.ECCLevel.Q)
                    Return New QRCoder.PngByteQRCode(data).GetGraphic(4)
                End Using
            End Using
        End Function

    End Class

    ''' <summary>
    ''' A withholding voucher (CFDI de retenciones) as its book holds it.
    ''' </summary>
    Public Class CLS_RetencionesInfo
        Public Property Id As Integer
        Public Property BookId As Integer
        Public Property RfcEmisor As String = ""
        Public Property RfcReceptor As String = ""
        Public Property FechaExp As Date
        Public Property MontoTotOperacion As Decimal
        Public Property MontoTotRet As Decimal
        Public Property UUID As String = ""
        Public Property CFDXML As String = ""
    End Class

    ''' <summary>
    ''' A withholding voucher with its data (Retenciones).
    ''' </summary>
    Public Class CLS_RetencionInfo
        Public Property Retenciones As New CLS_RetencionesInfo
    End Class

    ''' <summary>
    ''' The withholding vouchers (book eFact_Retenciones).
    ''' </summary>
    Public Class CLS_RetencionesBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_Retenciones", "Retenciones", "RfcEmisor", "RfcReceptor", "FechaExp:FECHA", "MontoTotOperacion:NUMERO",
                                                        "MontoTotRet:NUMERO", "UUID", "CFDXML:MEMO")

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The withholding voucher with this id; Nothing when there is none.
        ''' </summary>
        Public Function GetRetencion(ByVal Id As Integer) As CLS_RetencionInfo
            Dim data As CLS_RetencionesInfo = m_Book.Find(Of CLS_RetencionesInfo)("NUM_DOC = @Id", "@Id", Id).FirstOrDefault()
            If data Is Nothing Then Return Nothing
            data.BookId = m_Book.Book().Id
            Return New CLS_RetencionInfo With {.Retenciones = data}
        End Function

    End Class

End Namespace
