Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' The addenda of the vouchers, checked against the AMECE schema that the CFD import also uses
''' (Amece.xsd, embedded in this library).
''' </summary>
Public NotInheritable Class CLS_Addenda

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Checks that the voucher's XML carries the AMECE addenda (requestForPayment) and that it
    ''' meets the schema; otherwise throws with the reason.
    ''' </summary>
    Public Shared Sub VerifyAddenda(ByVal Info As CLS_ComprobanteInfo)
        Dim name As String = String.Format("{0}{1}", Info.FolioSeries, Info.FolioNumber)
        If Not XDocument.Parse(Info.CFDXML).Descendants().Any(Function(x) x.Name.LocalName = "requestForPayment") Then
            Throw New Exception(String.Format("La factura {0} no tiene addenda.", name))
        End If
        Dim folder As String = MOD_General.gSystemConfig.TempDirectory
        IO.Directory.CreateDirectory(folder)
        Dim xsd As String = IO.Path.Combine(folder, "Amece.xsd")
        IO.File.WriteAllBytes(xsd, ModGlobal.LoadEmbeddedFileResource(GetType(CLS_Addenda).Namespace & ".Amece.xsd"))
        Dim xml As String = IO.Path.Combine(folder, Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(xml, Info.CFDXML)
        Try
            Dim message As String = ""
            If Not New CLS_ComprobanteBAL().IsCFDXmlValid(xsd, xml, message) Then
                Throw New Exception(String.Format("La addenda de la factura {0} no es válida: {1}", name, message))
            End If
        Finally
            IO.File.Delete(xml)
        End Try
    End Sub

End Class
