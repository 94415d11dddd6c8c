''' <summary>
''' The XML of a voucher, read only.
''' </summary>
Public Class xFEC750010
    Inherits DevExpress.XtraEditors.XtraForm

    Friend XmlMemoEdit As New DevExpress.XtraEditors.MemoEdit With {.Dock = DockStyle.Fill}

    Public Sub New(ByVal Info As CLS_ComprobanteInfo)
        ' Series and folio are joined with no separator, so series "A" with folio 15 gives the
        ' caption "XML del comprobante A15".
        Text = String.Format("XML del comprobante {0}{1}", Info.FolioSeries, Info.FolioNumber)
        ClientSize = New Size(800, 600)
        ' The editor is read only, so the voucher's XML can be viewed but not edited.
        XmlMemoEdit.Properties.ReadOnly = True
        XmlMemoEdit.EditValue = Info.CFDXML
        Controls.Add(XmlMemoEdit)
    End Sub

End Class
