Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms

Partial Public Class xFEC710011

    ''' <summary>
    ''' Opens the template's report (Report, a DevExpress layout; a new report when it has none) in
    ''' the report designer; when the designer closes, SaveReportClicked stores the designed report
    ''' as the template's.
    ''' </summary>
    Private Sub SetReportTemplateWithDevExpress(ByVal TemplateInfo As CLS_PrintTemplateInfo)
        FrmRptDesign = New xFERV00010
        If Not String.IsNullOrEmpty(TemplateInfo.Report) Then
            FrmRptDesign.XrDesignPanel1.Report.LoadLayout(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(TemplateInfo.Report)))
        End If
        AddHandler FrmRptDesign.FormClosed, AddressOf SaveReportClicked
        FrmRptDesign.ShowDialog(Me)
    End Sub

End Class
