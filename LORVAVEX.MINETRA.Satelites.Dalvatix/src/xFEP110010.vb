' Drives a window that lists the issued comprobantes for a chosen year and month and acts on the
' focused row. Search turns the year and month editors into numbers, fetches a table from
' CLS_ComprobanteBAL and binds it sorted by series and folio. Preview and send rebuild a
' CLS_ComprobanteInfo key from the focused row's num_doc, BookId and FolioSeries, reload it and
' pass it on. Every button handler shares the bEnableEvents flag as a busy guard, clearing it on
' entry and restoring it in Finally along with the cursor and status message.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.CLS_Utils

Public Class xFEP110010

    ''' <summary>
    ''' Runs its setup only on the first activation, because bStart is cleared at once and later
    ''' activations skip the block. bEnableEvents stays false during setup, so button handlers
    ''' ignore clicks until the Finally block turns it back on.
    ''' </summary>
    Private Sub xFEP110010_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.bStart Then
            Me.bStart = False
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Me.Text = My.Resources.AssemblyName
                StatusMinetraXtraStatusBar.FormName = Me.Name
                Me.Cursor = Cursors.WaitCursor
                Me.Show()
                Try
                    CreateImageColumn()
                    YearBarEditItem.EditValue = Now.Year
                    ' MonthName gives the month name in the current culture, while GetMesNumber
                    ' only recognises Spanish names plus "february". Under another culture the
                    ' default month would not map to a number, and a search would be refused as an
                    ' invalid month.
                    MonthBarEditItem.EditValue = MonthName(Now.Month)
                Catch ex As Exception
                    Dim msgErr As String = String.Format("xFEP110010_Activated: {0}", ex.Message)
                    CLS_EventLog.WriteToEventLog(msgErr, My.Resources.AssemblyName, EventLogEntryType.Error, "Application")
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage("")
                    Me.Cursor = Cursors.Default
                    Me.bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    Private Sub ExitBarLargeButtonItem_ItemClick(ByVal sender As System.Object, _
    ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles  ExitBarLargeButtonItem.ItemClick, BarLargeButtonItem4.ItemClick
        Me.Close()
    End Sub

    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick, BarButtonItem1.ItemClick
        ' A click that arrives while another handler has cleared bEnableEvents is ignored, not
        ' queued.
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim oCompBAL As New CLS_ComprobanteBAL
                Dim YearNumber As Integer = CInt(YearBarEditItem.EditValue)
                Dim MonthNumber As Integer = GetMesNumber(MonthBarEditItem.EditValue.ToString)
                ' Years up to 2008 are rejected and any later year passes. Exit Sub inside Try
                ' still runs the Finally block, so the guard, cursor and status message are
                ' restored.
                If YearNumber <= 2008 Then
                    MessageBox.Show("Especifique un año valido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' GetMesNumber returns zero when the editor text is not a known month name.
                If MonthNumber <= 0 Then
                    MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Dim DtbResult As DataTable = oCompBAL.GetComprobantesEmitidosTable(YearNumber, MonthNumber)
                Dim DvwResult As New DataView(DtbResult)
                ' Sorting a DataView over the result leaves the fetched table untouched, and the
                ' grid opens ordered by series and then by folio number.
                DvwResult.Sort = "FolioSeries,FolioNumber"
                GridControl1.DataSource = DvwResult
            Catch ex As Exception
                MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub PrintPreviewBarLargeButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles PrintPreviewBarLargeButtonItem.ItemClick, BarLargeButtonItem2.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Nothing happens when the grid is empty or no row has focus.
                If GridView1.RowCount > 0 AndAlso GridView1.GetFocusedRow IsNot Nothing Then
                    ' The focused row is a DataRowView of the bound view. Its num_doc, BookId and
                    ' FolioSeries form the key that GetComprobante uses to load the full
                    ' comprobante.
                    Dim rowCmp As Integer = CInt(TryCast(GridView1.GetFocusedRow(), DataRowView)("num_doc"))
                    Dim rowCmpBk As Integer = CInt(TryCast(GridView1.GetFocusedRow(), DataRowView)("BookId"))
                    Dim rowCmpSeries As String = TryCast(GridView1.GetFocusedRow(), DataRowView)("FolioSeries").ToString()
                    Dim oCompBAL As New CLS_ComprobanteBAL
                    Dim oCfdInfo As New CLS_ComprobanteInfo
                    oCfdInfo.Id = rowCmp
                    oCfdInfo.ComprobanteBookId = rowCmpBk
                    oCfdInfo.FolioSeries = rowCmpSeries
                    oCfdInfo = oCompBAL.GetComprobante(oCfdInfo)
                    eFacturasWinForms.CLS_FacturaPreview.ShowPreviewSelector(oCfdInfo, 0)
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("PrintPreviewBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub Send2CustomerBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Send2CustomerBarLargeButtonItem.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If GridView1.RowCount > 0 AndAlso GridView1.GetFocusedRow IsNot Nothing Then
                    ' Uses the same focused-row key as the preview handler, so both actions work
                    ' on the comprobante loaded by GetComprobante.
                    Dim rowCmp As Integer = CInt(TryCast(GridView1.GetFocusedRow(), DataRowView)("num_doc"))
                    Dim rowCmpBk As Integer = CInt(TryCast(GridView1.GetFocusedRow(), DataRowView)("BookId"))
                    Dim rowCmpSeries As String = TryCast(GridView1.GetFocusedRow(), DataRowView)("FolioSeries").ToString()
                    Dim oCompBAL As New CLS_ComprobanteBAL
                    Dim oCfdInfo As New CLS_ComprobanteInfo
                    oCfdInfo.Id = rowCmp
                    oCfdInfo.ComprobanteBookId = rowCmpBk
                    oCfdInfo.FolioSeries = rowCmpSeries
                    oCfdInfo = oCompBAL.GetComprobante(oCfdInfo)
                    ' Stops before the addenda lookup when the user declines a resend, when the
                    ' comprobante is cancelled, or when the check itself threw.
                    If Not ComprobanteIsValidToSend(oCfdInfo) Then Exit Sub
                    Dim oAddTypeBal As New CLS_AddendaTypeBAL
                    Dim AddTypeCode As String = oAddTypeBal.GetAddendaTypeCode(oCfdInfo)
                    ' A null or empty addenda type code means the customer has no usable addenda
                    ' configured. In that case the send is refused with a message instead of
                    ' opening the sender form.
                    If Not String.IsNullOrEmpty(AddTypeCode) Then
                        CLS_SpecialCustomerSender.PerformSpecialCustomerAddendaSenderForm(AddTypeCode, oCfdInfo)
                    Else
                        MessageBox.Show("El CFD no puede enviarse debido a que el cliente no está configurado para addenda o el tipo de addenda no es certificada.")
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Send2CustomerBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub GridView1_RowStyle(ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim View As GridView = CType(sender, GridView)
        ' Negative row handles belong to group rows and other non-data rows, which have no
        ' isCancelled cell to read.
        If (e.RowHandle >= 0) Then
            Dim ComprobanteIsCancelled As Boolean = CBool(View.GetRowCellValue(e.RowHandle, View.Columns("isCancelled")))
            If ComprobanteIsCancelled Then
                ' Cancelled rows get a salmon-to-seashell background, and other rows keep the
                ' default appearance.
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

    Private Function ComprobanteIsValidToSend(ByVal Comprobante As CLS_ComprobanteInfo) As Boolean
        Try
            ' AndAlso short-circuits, so the confirmation appears only for comprobantes already
            ' sent, and answering No stops the send. Cancellation is checked afterwards, so a
            ' comprobante that is both sent and cancelled asks first and is then refused anyway.
            If Comprobante.IsSent AndAlso _
            MessageBox.Show("El comprobante ya fue enviado previamente. ¿Desea continuar de todas formas?", _
            "Pregunta", _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Return False
            End If
            If Comprobante.IsCancelled Then
                MessageBox.Show("No puede enviar ese comprobante debido a que está cancelado.")
                Return False
            End If
            Return True
        Catch ex As Exception
            ' After the message the function ends without a Return, so it yields the default False
            ' and the caller does not send.
            MessageBox.Show(String.Format("ComprobanteIsValidToSend: {0}", ex.Message))
        End Try
    End Function

    Private Sub ExportExcelBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportExcelBarLargeButtonItem.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' The status text is set before the export and cleared in Finally, whether the
                ' export succeeds or throws.
                SetProgramMessage("Exportando a Excel. Espere un momento por favor...")
                LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportExcelBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Function GetMesNumber(ByVal MesName As String) As Integer
        ' The match is made on the lowercased text, so capitalised names also match. For example,
        ' "Marzo" becomes "marzo" and returns 3, while an unknown name falls to Case Else and
        ' returns 0.
        Select Case MesName.ToLower()
            Case "enero"
                Return 1
            Case "febrero", "february"
                Return 2
            Case "marzo"
                Return 3
            Case "abril"
                Return 4
            Case "mayo"
                Return 5
            Case "junio"
                Return 6
            Case "julio"
                Return 7
            Case "agosto"
                Return 8
            Case "septiembre"
                Return 9
            Case "octubre"
                Return 10
            Case "noviembre"
                Return 11
            Case "diciembre"
                Return 12
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Replaces the plain check boxes of the isCancelled and isSent columns with picture check
    ''' editors. Cancelled rows show the Deleted image and sent rows show the Check image. It is
    ''' called from the first activation, before any data is bound.
    ''' </summary>
    Private Sub CreateImageColumn()
        'Create a RepositoryItemCheckEdit
        Dim riCheck As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = _
            TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), _
                                                    DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        ' RepositoryItems.Add creates the editor from its registered name and returns the base
        ' repository type, which is why the result is cast to the check-edit type before it is
        ' configured.
        With riCheck
            .PictureChecked = My.Resources.Deleted
            .CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        End With

        'Set the ColumnEdit to RepositoryItemCheckEdit
        With GridView1.Columns("isCancelled")
            ' Once ColumnEdit is assigned, the column draws its Boolean value through this editor,
            ' so a True isCancelled shows the Deleted picture.
            .ColumnEdit = riCheck
            .Caption = .Caption & " "
        End With

        'Create a RepositoryItemCheckEdit
        Dim riCheckOK As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = _
            TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), _
                                                    DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        With riCheckOK
            .PictureChecked = My.Resources.Check
            .CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        End With

        'Set the ColumnEdit to RepositoryItemCheckEdit
        With GridView1.Columns("isSent")
            ' The isSent column gets its own editor instance, so its Check picture stays
            ' independent of the cancelled column's picture.
            .ColumnEdit = riCheckOK
            .Caption = .Caption & " "
        End With
    End Sub

End Class
