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
        ''' Builds and stores the QR code of an issued voucher that has a fiscal folio, in place of the
        ''' one it had (a voucher sealed again, or a number used again once the vouchers were emptied).
        ''' </summary>
        Public Sub BuildAndInsertQRCode(ByVal Info As CLS_ComprobanteInfo)
            If Info Is Nothing OrElse String.IsNullOrEmpty(Info.UUID) Then Exit Sub
            Book().Book()
            CLS_Sql.Execute(Nothing, "DELETE FROM [" & BookKey & "] WHERE ComprobanteBookId = @Book AND ComprobanteId = @Id AND Direction = @Direction",
                            "@Book", Info.ComprobanteBookId, "@Id", Info.Id, "@Direction", CInt(CLS_ComprobanteInfo.eCFDDirection.Emitidas))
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
        Public Property IsCancelled As Boolean
        Public Property CancelledOn As Date
    End Class

    ''' <summary>
    ''' A withholding voucher with its data (Retenciones).
    ''' </summary>
    Public Class CLS_RetencionInfo
        Public Property Retenciones As New CLS_RetencionesInfo
    End Class

    ''' <summary>
    ''' The withholding vouchers (book eFact_Retenciones), stamped (Retenciones 1.0) and cancelled through
    ''' the PAC.
    ''' </summary>
    Public Class CLS_RetencionesBAL

        Private Const Retenciones As String = "http://www.sat.gob.mx/esquemas/retencionpago/1"
        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_Retenciones", "Retenciones", "RfcEmisor", "RfcReceptor", "FechaExp:FECHA", "MontoTotOperacion:NUMERO",
                                                        "MontoTotRet:NUMERO", "UUID", "CFDXML:MEMO", "IsCancelled:LOGICO", "CancelledOn:FECHA")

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

        Private Function Existing(ByVal Id As Integer) As CLS_RetencionesInfo
            Dim data As CLS_RetencionInfo = GetRetencion(Id)
            If data Is Nothing Then Throw New Exception(String.Format("No existe la retención {0}.", Id))
            Return data.Retenciones
        End Function

        ''' <summary>
        ''' Stamps the withholding: its voucher (Retenciones 1.0: its issuer and receptor, the month of
        ''' FechaExp as period, the amounts of the operation and withheld; key 25, other withholdings),
        ''' sealed with the active certificate and stamped by the PAC, keeps its UUID and XML.
        ''' </summary>
        Public Function Timbrar(ByVal Id As Integer) As CLS_RetencionesInfo
            Dim data As CLS_RetencionesInfo = Existing(Id)
            Dim certificado As CLS_CertificadoInfo = CLS_SelloDigitalBAL.CertificadoVigente()
            Dim ns As XNamespace = Retenciones
            Dim fecha As Date = If(data.FechaExp = Date.MinValue, Now, data.FechaExp)
            Dim voucher As New XElement(ns + "Retenciones", New XAttribute(XNamespace.Xmlns + "retenciones", ns),
                New XAttribute("Version", "1.0"), New XAttribute("FolioInt", data.Id), New XAttribute("NumCert", certificado.SerialNumber),
                New XAttribute("Cert", CLS_SelloDigitalBAL.CertificadoBase64(certificado)), New XAttribute("FechaExp", fecha.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)),
                New XAttribute("CveRetenc", "25"),
                New XElement(ns + "Emisor", New XAttribute("RFCEmisor", data.RfcEmisor)),
                New XElement(ns + "Receptor", New XAttribute("Nacionalidad", "Nacional"), New XElement(ns + "Nacional", New XAttribute("RFCRecep", data.RfcReceptor))),
                New XElement(ns + "Periodo", New XAttribute("MesIni", fecha.Month), New XAttribute("MesFin", fecha.Month), New XAttribute("Ejerc", fecha.Year)),
                New XElement(ns + "Totales", New XAttribute("montoTotOperacion", data.MontoTotOperacion), New XAttribute("montoTotRet", data.MontoTotRet)))
            CLS_SelloDigitalBAL.Sellar(voucher, certificado)
            data.CFDXML = New CLS_PacBAL().Timbrar(voucher.ToString())
            data.UUID = New Global.CFDLib.Bussines.FacturaHandler().GetTimbreFiscalDigital(data.CFDXML).UUID
            m_Book.Save(m_Book.Values(data), data.Id)
            Return data
        End Function

        ''' <summary>
        ''' Cancels the stamped withholding through the PAC, then records it cancelled now.
        ''' </summary>
        Public Function Cancelar(ByVal Id As Integer) As CLS_RetencionesInfo
            Dim data As CLS_RetencionesInfo = Existing(Id)
            If data.UUID = "" Then Throw New Exception(String.Format("La retención {0} no está timbrada.", Id))
            If data.IsCancelled Then Throw New Exception(String.Format("La retención {0} ya está cancelada.", Id))
            Call New CLS_PacBAL().Cancelar(data.UUID)
            data.IsCancelled = True
            data.CancelledOn = Now
            m_Book.Save(m_Book.Values(data), data.Id)
            Return data
        End Function

    End Class

End Namespace
