' Wizard form that collects one series record (RFC, series, approval number and year, first and
' last folio) from an .lf XML file or from manual text boxes, shows it for confirmation and has
' the business layer write a response file. SelectedPageChanging routes pages by the RadioGroup1
' choice, skipping the page not used by that mode. SelectedPageChanged fills the shared
' m_SerieInfo on each forward arrival at the generation page. Loading, display and generation all
' read that one object, which Load creates, so the load event must run before the wizard is used.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO

Public Class xFEC400010

    ''' <summary>
    ''' Shared record, overwritten on every forward arrival at wpGenerarcion; btnGenerar sends
    ''' whatever it holds at that moment.
    ''' </summary>
    Private m_SerieInfo As CLS_SerieInfo

    Private Sub xFEC400010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_SerieInfo = New CLS_SerieInfo
    End Sub

    Private Sub btneFile_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btneFile.ButtonClick

        Try
            ' Clearing the name keeps the dialog from preselecting the last file; the filter shows
            ' only .lf files.
            ofdFile.FileName = ""
            ofdFile.Filter = "(*.lf)|*.lf"
            If (ofdFile.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                btneFile.Text = ofdFile.FileName
            End If

        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
    End Sub

    Private Sub WizardControl1_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageChangedEventArgs) Handles WizardControl1.SelectedPageChanged
        If e.Page Is wpGenerarcion And e.Direction = DevExpress.XtraWizard.Direction.Forward Then
            ' Next is disabled here, so wpFinalizar is reached only through btnGenerar after a
            ' successful generation.
            e.Page.AllowNext = False
            If RadioGroup1.SelectedIndex = 0 Then '--LF Upload
                ' The returned object is ignored because the method fills m_SerieInfo in place; if
                ' the file is missing, the labels keep the earlier values.
                Me.LoadXmlFile(btneFile.Text)
            Else

                m_SerieInfo.Rfc = txtRfc.Text
                m_SerieInfo.Serie = txtSerie.Text
                ' Val reads the leading numeric part and gives 0 for text without one, so "12abc"
                ' becomes 12; CInt then rounds halves to even and throws when the value is out of
                ' Integer range.
                m_SerieInfo.ApprovalNumber = CInt(Val(txtNoAprobacion.Text))
                m_SerieInfo.ApprovalYear = CInt(Val(txtAnioAprobacion.Text))
                m_SerieInfo.FirstFolio = CLng(Val(txtFolioInicio.Text))
                m_SerieInfo.LastFolio = CLng(Val(txtFolioFin.Text))
                m_SerieInfo.SerialKey = ""

            End If
            lblRfc.Text = m_SerieInfo.Rfc
            lblSerie.Text = m_SerieInfo.Serie
            lblNoAprobacion.Text = m_SerieInfo.ApprovalNumber.ToString
            lblAnioAprobacion.Text = m_SerieInfo.ApprovalYear.ToString
            lblFolioInicial.Text = m_SerieInfo.FirstFolio.ToString
            lblFolioFinal.Text = m_SerieInfo.LastFolio.ToString
            ' Builds the default output name, e.g. RFC "ABC", series "A", folios 1 to 100 give
            ' "ABC_A_1_100_response.lf".
            btneFileOutput.Text = m_SerieInfo.Rfc & "_" & m_SerieInfo.Serie & "_" & m_SerieInfo.FirstFolio.ToString & "_" & m_SerieInfo.LastFolio.ToString & "_response.lf"

        ElseIf e.Page Is wpFinalizar And e.Direction = DevExpress.XtraWizard.Direction.Forward Then
            ' After finishing, the wizard cannot step back or be cancelled.
            e.Page.AllowBack = False
            e.Page.AllowCancel = False
        End If

    End Sub

    Private Sub WizardControl1_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageChangingEventArgs) Handles WizardControl1.SelectedPageChanging
        If e.PrevPage Is wpSeleccion AndAlso e.Direction = DevExpress.XtraWizard.Direction.Forward Then

            ' Any index above 0 means manual entry, so the file page is skipped.
            If RadioGroup1.SelectedIndex > 0 Then
                e.Page = wpManual
            End If
        End If

        If e.PrevPage Is wpArchivo AndAlso e.Direction = DevExpress.XtraWizard.Direction.Forward Then

            ' In file mode, the manual page is skipped.
            If RadioGroup1.SelectedIndex = 0 Then
                e.Page = wpGenerarcion
            End If

        End If


        If e.PrevPage Is wpManual AndAlso e.Direction = DevExpress.XtraWizard.Direction.Backward Then

            ' Going back from the manual page returns straight to the selection page, past the
            ' file page.
            e.Page = wpSeleccion

        End If

        If e.PrevPage Is wpGenerarcion AndAlso e.Direction = DevExpress.XtraWizard.Direction.Backward Then

            If RadioGroup1.SelectedIndex = 0 Then
                e.Page = wpArchivo
            End If

        End If

    End Sub

    Private Function LoadXmlFile(ByVal FileName As String) As CLS_SerieInfo
        Dim nodo As Xml.XmlNode
        Dim listanodos As XmlNodeList
        Dim lstRFC As String
        Dim lstSerie As String
        Dim apprYear As Double
        Dim apprNumber As Double
        Dim FolioI As Double
        Dim FolioF As Double

        Try
            If File.Exists(FileName.Trim) Then
                Dim xml As New Xml.XmlDocument
                ' Without a resolver, external references in the document are not fetched.
                xml.XmlResolver = Nothing
                xml.Load(FileName)
                ' Only a root element named Folios matches, so the loop body runs at most once.
                listanodos = xml.SelectNodes("/Folios")
                For Each nodo In listanodos
                    ' Children are read by position, not by name: 0 RFC, 1 series, 2 approval
                    ' number, 3 year, 4 first folio, 6 last folio; child 5 is never read.
                    lstRFC = nodo.ChildNodes(0).InnerText
                    lstSerie = nodo.ChildNodes(1).InnerText
                    apprNumber = Val(nodo.ChildNodes(2).InnerText)
                    apprYear = Val(nodo.ChildNodes(3).InnerText)
                    FolioI = Val(nodo.ChildNodes(4).InnerText)
                    FolioF = Val(nodo.ChildNodes(6).InnerText)

                    m_SerieInfo.Rfc = lstRFC
                    m_SerieInfo.Serie = lstSerie
                    m_SerieInfo.ApprovalNumber = CInt(apprNumber)
                    m_SerieInfo.ApprovalYear = CInt(apprYear)
                    m_SerieInfo.FirstFolio = CLng(FolioI)
                    m_SerieInfo.LastFolio = CLng(FolioF)
                    m_SerieInfo.SerialKey = ""

                Next
            End If
            Return m_SerieInfo
        Catch ex As Exception
            ' After an error the function ends without a Return and yields Nothing.
            MessageBox.Show("" & ex.Message)
        End Try
    End Function

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try
            Dim result As Integer

            result = BusinessLayer.CLS_SerieBAL.CreateResponseSerieFile(btneFileOutput.Text, m_SerieInfo, 0, 0, "")
            ' Only a positive result counts as success; otherwise the form stays on this page
            ' without a message.
            If result > 0 Then
                MessageBox.Show("Archivo de activacion generado")
                WizardControl1.SelectedPage = wpFinalizar
            End If
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
    End Sub
End Class
