' Loads a month's issued pre-invoices into a grid and lets the user rebuild the checked ones. The
' Activated handler runs first: it fills the year and month editors and creates the check-mark
' selection over ReconstruirGridView. The search handler then binds that period's documents, and
' the rebuild handler walks the checked rows. Each rebuild reads the document's stored XML and
' passes every Concepto line's identifier and unit value to ReconstruirPrefactura. All three
' handlers share bEnableEvents as a guard: each does nothing while it is False and sets it back to
' True in Finally.
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports System.IO
Imports System.Web
Imports System.Security.Cryptography
Imports System.Web.UI
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Business
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.BusinessLayer

Public Class xFEP140010
    ''' <summary>
    ''' Created once in the Activated handler; the rebuild handler reads the checked rows from it
    ''' and clears it at the end of each run.
    ''' </summary>
    Dim CheckMarkSelection As GridCheckMarksSelection

    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        ' While a handler runs, bEnableEvents is False, so a repeated click is ignored rather than
        ' starting a second search.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Dim oCLS_ComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
                Dim yyyy As Integer = YearBarEditItem.EditValue
                Dim mm As Integer = GetMesNumber(MonthBarEditItem.EditValue.ToString)

                ' Exit Sub inside the Try still runs Finally, so the flag and the cursor are
                ' restored after rejected input.
                If yyyy <= 2008 Then
                    MessageBox.Show("Especifique un año valido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' GetMesNumber returns 0 for any month name it does not recognise, and this check
                ' catches that case.
                If mm <= 0 Then
                    MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                Dim Datos As DataTable = oCLS_ComprobanteBAL.GetComprobantesEmitidosRecPreFac(yyyy, mm)
                Dim PedidosDV As New DataView(Datos)
                ' Binding the DataView rather than the table keeps this order in the grid: by
                ' series first, then by number within each series.
                PedidosDV.Sort = "FolioSeries,FolioNumber"

                GridControl1.DataSource = PedidosDV
            Catch ex As Exception
                MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub ExitBarLargeButtonItem_ItemClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExitBarLargeButtonItem.ItemClick
        Me.Close()
    End Sub

    Private Sub ReconstruirBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReconstruirBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Dim ioXmlBal As New CLS_IoXMLBAL
            Dim _CLS_AddendaBAL As New CLS_AddendaBAL
            Dim retVal As Integer = 0
            Dim totalReconstruidas As Integer = 0

            Dim codigo As String = ""
            Dim Costo As Decimal = 0


        Try
                ' On this exit Finally still runs and shows the total, so the user sees this
                ' warning followed by a count of 0.
                If CheckMarkSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ninguna Factura para Reconstruir.")
                    Exit Sub
                End If

                If CheckMarkSelection.SelectedCount > 0 Then
                    If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormCaption("Reconstruyendo Pre-facturas...")

                    For i As Integer = 0 To CheckMarkSelection.SelectedCount - 1
                        Dim NumDoc As Integer = CheckMarkSelection.GetSelectedRow(i)("num_doc")
                        Dim BookId As Integer = CheckMarkSelection.GetSelectedRow(i)("BookId")
                        Dim FolioSeries As String = CheckMarkSelection.GetSelectedRow(i)("FolioSeries").ToString
                        ' These values pass through their text before conversion to Integer. A
                        ' non-numeric value raises an exception, the Catch shows it, and the
                        ' remaining rows are not processed.
                        Dim OperationId As Integer = CheckMarkSelection.GetSelectedRow(i)("OperationId").ToString
                        Dim OperationBook As Integer = CheckMarkSelection.GetSelectedRow(i)("OperationBookId").ToString

                        Dim oCLS_ComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
                        Dim oCLS_ComprobanteInfo As New CLS_ComprobanteInfo
                        oCLS_ComprobanteInfo.Id = NumDoc
                        oCLS_ComprobanteInfo.ComprobanteBookId = BookId
                        oCLS_ComprobanteInfo.FolioSeries = FolioSeries
                        ' GetComprobante takes the Id, book and series set above and returns the
                        ' record, including CFDXML, which replaces this object.
                        oCLS_ComprobanteInfo = oCLS_ComprobanteBAL.GetComprobante(oCLS_ComprobanteInfo)

                        ' Both removals act on the loaded object before CFDXML is read below, so
                        ' the XML that is parsed reflects their changes.
                        _CLS_AddendaBAL.RemoveAddendaNode(oCLS_ComprobanteInfo)
                        ioXmlBal.RemoveComplementosNode(oCLS_ComprobanteInfo)

                        Dim xmlStream As New StringReader(oCLS_ComprobanteInfo.CFDXML)
                        Dim oDataSet As New DataSet
                        ' ReadXml infers one table per repeated element, so each Concepto element
                        ' becomes a row of "Concepto" and its attributes become columns. If the
                        ' XML has no Concepto element, Tables("Concepto") is Nothing and the loop
                        ' below throws.
                        oDataSet.ReadXml(xmlStream)

                        ' The caption counts from 1; for example, the third of five checked rows
                        ' shows "3 de 5".
                        SplashScreenManager1.SetWaitFormDescription("Espere por Favor.." & i + 1 & " de " & CheckMarkSelection.SelectedCount)

                        ' codigo and Costo are declared outside both loops and start again from
                        ' "" and 0 on each line, so a missing attribute keeps no value from the
                        ' previous line or invoice.
                        For Each row As DataRow In oDataSet.Tables("Concepto").Rows
                            codigo = ""
                            Costo = 0
                            If oDataSet.Tables("Concepto").Columns.Contains("noIdentificacion").ToString Then
                                codigo = row("noIdentificacion").ToString
                            End If

                            If oDataSet.Tables("Concepto").Columns.Contains("valorUnitario").ToString Then
                                Costo = Convert.ToDecimal(row("valorUnitario").ToString)
                            End If

                            ' Costo is a Decimal, so its text is never empty; only codigo can
                            ' skip the call.
                            If (Not String.IsNullOrEmpty(Costo) And Not String.IsNullOrEmpty(codigo)) Then
                                ' Operation book and id come from the grid row, while cost and
                                ' code come from the XML line, so every line of one invoice is
                                ' rebuilt against the same operation.
                                retVal = oCLS_ComprobanteBAL.ReconstruirPrefactura(OperationBook, Costo, codigo, OperationId)
                                ' The total counts lines, not invoices: two checked invoices with
                                ' three lines each that all return 1 give 6.
                                If retVal = 1 Then
                                    totalReconstruidas = totalReconstruidas + 1
                                End If
                            End If
                        Next
                    Next
                End If


            Catch ex As Exception
                MessageBox.Show(String.Format("{0}", ex.Message))
            Finally

            ' Finally runs after success, after an exception and after the empty-selection exit,
            ' so each of these paths clears the checks and closes the wait form.
            CheckMarkSelection.ClearSelection()
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            SetProgramMessage("")
            bEnableEvents = True
            Me.Cursor = Cursors.Default

            ' After an exception, this count covers only the lines processed before it.
            MsgBox("Pre-facturas Reconstruidas: " & totalReconstruidas, vbOKOnly, "Reconstruidos")

        End Try
        End If
    End Sub

    Private Sub xFEP140010_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' bStart limits this body to the first activation; later activations leave the grid and
        ' the period as they are.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False

                Me.Text = My.Resources.AssemblyName
                'Actualiza el form en el StatusBar
                StatusMinetraXtraStatusBar.FormName = Me.Name
                Me.Cursor = Cursors.WaitCursor
                Me.Show()

                Try

                    ' The rebuild handler reads CheckMarkSelection without creating it, so it must
                    ' be built here before the user can rebuild anything.
                    CheckMarkSelection = New GridCheckMarksSelection(ReconstruirGridView)

                    YearBarEditItem.EditValue = Now.Year
                    ' MonthName with False gives the full month name in the current culture.
                    ' GetMesNumber matches only the Spanish names and "february", so under another
                    ' culture the default month is rejected by the search unless that name is
                    ' February.
                    MonthBarEditItem.EditValue = MonthName((Now.Month), False)

                Catch ex As Exception
                    Dim sError As String
                    sError = String.Format("xFEP140010_Activated: {0}", ex.Message)
                    ' Unlike the other handlers, this one writes the error to the Application
                    ' event log as well as showing it.
                    CLS_EventLog.WriteToEventLog(sError, My.Resources.AssemblyName, EventLogEntryType.Error, "Application")
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage("")
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Lowercases the name and maps it to 1–12, so "Marzo" and "MARZO" both give 3; any other text
    ''' falls through to 0.
    ''' </summary>
    Private Function GetMesNumber(ByVal MesName As String) As Integer
        Select Case MesName.ToLower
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

End Class
