' Lists print templates in a grid and opens an editor for the focused row. The load handler and
' each successful save call InitData, which rebinds the grid to a fresh DataView of the template
' table. A row's button click reads its id, name and report type into fields and looks up the
' stored template by description. It sends trimmed type "Rpt" to a modal Crystal Reports dialog
' and any other type to the DevExpress path. SaveReportClicked later reads those same fields plus
' FrmRptDesign to store the designed layout, so the button click has to run first.
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms

Partial Public Class xFEC710011

#Region "Fields"
    ''' <summary>
    ''' Designer form whose XrDesignPanel1 report SaveReportClicked serializes; it must be assigned
    ''' before that handler runs, and it is disposed after a save.
    ''' </summary>
    Private FrmRptDesign As xFERV00010
    ''' <summary>
    ''' These three values come from the focused grid row in the button-click handler and are reused
    ''' when saving.
    ''' </summary>
    Private TemplateId As Integer
    Private TemplateName As String
    Private TemplateType As String
#End Region

    Private Sub xFEC710011_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitData()
        ' The caption is "v" followed by the application's assembly version.
        sbpVersion.Caption = "v" + My.Application.Info.Version.ToString()
    End Sub

    Private Sub RepositoryItemButtonEdit1_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEdit1.ButtonClick
        Try
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = Me.GridView1
            ' A DBNull NUM_DOC becomes 0, so a row without a stored number yields a template id of
            ' 0.
            TemplateId = CType(IIf(Not IsDBNull(view.GetRowCellValue(view.FocusedRowHandle, "NUM_DOC")), _
                                    view.GetRowCellValue(view.FocusedRowHandle, "NUM_DOC"), _
                                    0), Integer)
            TemplateName = view.GetRowCellValue(view.FocusedRowHandle, "TemplateName").ToString()
            TemplateType = view.GetRowCellValue(view.FocusedRowHandle, "ReportType").ToString()
            Dim templateInfo As New CLS_PrintTemplateInfo()
            templateInfo.Descripcion = TemplateName
            Dim printTemplatesBAL As New CLS_PrintTemplateBAL
            ' The search uses only the description; when several templates match, the first in the
            ' returned list is used.
            Dim printTemplates As Generic.List(Of CLS_PrintTemplateInfo) = printTemplatesBAL.FindBy(templateInfo)
            If Not printTemplates Is Nothing AndAlso printTemplates.Count > 0 Then
                If TemplateType IsNot Nothing AndAlso TemplateType.Trim = "Rpt" = True Then
                    SetReportTemplateWithCrystalReport(printTemplates(0))
                Else
                    SetReportTemplateWithDevExpress(printTemplates(0))
                End If
            Else
                ' With no stored match, the bare info object, carrying only the description, is
                ' passed on instead.
                If TemplateType IsNot Nothing AndAlso TemplateType.Trim = "Rpt" = True Then
                    SetReportTemplateWithCrystalReport(templateInfo)
                Else
                    SetReportTemplateWithDevExpress(templateInfo)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("" + ex.Message)
        End Try
    End Sub

    Private Sub bbtnNuevo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnNuevo.ItemClick
        Try
            Me.GridView1.AddNewRow()
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnNuevo_ItemClick :{0}", ex.Message))
        End Try
    End Sub

    Private Sub GridView1_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        ' Only the TemplateName column is restricted; other columns keep their normal editing.
        If GridView1.FocusedColumn.FieldName <> "TemplateName" Then
            Exit Sub
        End If
        ' TemplateName can be typed only in the new-item row, so existing names, which drive the
        ' lookup above, stay fixed.
        e.Cancel = GridView1.FocusedRowHandle <> DevExpress.XtraGrid.GridControl.NewItemRowHandle
    End Sub

    Private Sub bbtnGuardar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnGuardar.ItemClick
        ' Releases the form directly; this handler writes nothing to storage.
        Dispose(True)
    End Sub

    Private Sub InitData()
        Try
            Dim printTemplatesBAL As New CLS_PrintTemplateBAL
            Dim printTemplatesTable As DataTable = printTemplatesBAL.GetPrintTemplatesTable()
            ' Each call builds a new DataView over freshly loaded rows and replaces the previous
            ' grid binding.
            Dim printTemplatesView As New DataView(printTemplatesTable)
            Me.GridControl1.DataSource = printTemplatesView
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        End Try
    End Sub

    Private Sub SaveReportClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim rptToSave As DevExpress.XtraReports.UI.XtraReport = FrmRptDesign.XrDesignPanel1.Report
            Dim mstream As New IO.MemoryStream()

            rptToSave.SaveLayout(mstream)
            ' Rewinding is needed because SaveLayout leaves the position at the end, where
            ' ReadToEnd would return an empty string.
            mstream.Position = 0

            Using sr As New IO.StreamReader(mstream)

                Dim reportContent As String
                reportContent = sr.ReadToEnd()


                ' Each part comes from a separate Now() call and none is zero-padded, so a month
                ' of 3 appears as "3" and not "03".
                Dim timeStamp As String() = New String(5) {Now().Year.ToString, _
                                                           Now().Month.ToString, _
                                                           Now().Day.ToString, _
                                                           Now().Hour.ToString, _
                                                           Now().Minute.ToString, _
                                                           Now().Second.ToString}

                Dim printTemplatesBAL As New CLS_PrintTemplateBAL
                Dim printTemplateInfo As New CLS_PrintTemplateInfo()
                printTemplateInfo.Id = TemplateId
                printTemplateInfo.Descripcion = TemplateName
                ' The string array fills the six placeholders in order: "Report", then year,
                ' month, day, hour, minute and second, then ".repx".
                printTemplateInfo.ReportName = String.Format("Report{0}{1}{2}{3}{4}{5}.repx", timeStamp)
                ' Saved as "Rptx" whatever type the grid row showed.
                printTemplateInfo.ReportType = "Rptx"
                printTemplateInfo.Report = reportContent
                printTemplatesBAL.Save(printTemplateInfo)

                ' Refreshes the grid so the saved template appears, before the designer form is
                ' disposed.
                InitData()

            End Using
            Me.FrmRptDesign.Dispose()

        Catch ex As Exception
            MessageBox.Show("" + ex.Message)

        End Try

    End Sub

    Private Sub SetReportTemplateWithCrystalReport(TemplateInfo As CLS_PrintTemplateInfo)
        Dim xFEC710111Form As xFEC710111 = Nothing

        Try
            xFEC710111Form = New xFEC710111(TemplateInfo)
            ' The dialog is modal with this form as owner; only an OK result reloads the grid.
            If xFEC710111Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                InitData()
            End If
        Catch ex As Exception
            MessageBox.Show("" + ex.Message)
        Finally
            ' Finally disposes the dialog after success, cancel or error; the Nothing check covers
            ' a constructor that threw.
            If Not xFEC710111Form Is Nothing Then xFEC710111Form.Dispose()
        End Try
    End Sub

End Class
