' Ribbon process buttons and batch signing for a grid form. LoadProcessButtons reads the button
' definitions for a program section and adds one ribbon button per definition, with its icon and
' its CLS_ButtonInfo in Tag, and wires each button to ProcessButtonItem_ItemClick. That handler
' turns the button's parameter tokens into a Hashtable of values taken from the logged-in user,
' the session and the checked or focused grid rows, passes it to CLS_Process.ExecuteProcess, and
' then reloads the subset. ProcessesButtonItem_ItemClick does the same, but reads its values from
' the header row of the book document for exactly one checked row. The batch-signing handler finds
' or creates the numbering series for the signing group or workflow step, then opens the batch
' dialog on a copy of the grid rows. These methods share the grid view, its check-mark selection,
' m_Subset and the signing-cycle info.
#Region "Imports"

Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Internal
Imports LORVAVEX.PROCNASA

#End Region

Namespace eBook.Forms

Partial Public Class xEBC560012_old
    Inherits eBookGeneralRibbonForm

#Region "Private Variables"

#End Region

#Region "Public Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds a parameter table from the header row of the book document behind the single checked
    ''' grid row, then runs the clicked button's process. The button's definition is read back from
    ''' its Tag. Any exception, including a duplicate parameter key, ends in the Catch message, and
    ''' Finally clears the status text and restores the cursor.
    ''' </summary>
    Private Sub ProcessesButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Dim oBook_Document As CLS_Book_Document
            Dim oBarButtonItem As DevExpress.XtraBars.BarButtonItem = DirectCast(e.Item, DevExpress.XtraBars.BarButtonItem)
            Dim oButtonInfo As CLS_ButtonInfo = DirectCast(oBarButtonItem.Tag, CLS_ButtonInfo)

            'Se introduce la validación para que solo esté seleccionado un registro en la cuadrícula.
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If TempGridCheckMarksSelection.SelectedCount > 1 Then
                    MessageBox.Show("Seleccione un solo documento", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                MessageBox.Show("No se seleccionó ningún documento", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim BookDocId As Integer = Convert.ToInt32(Me.SubSetGridView.GetFocusedRowCellValue("Id"))

            ' The key column is looked up as "Id", then "ID", then "NUM_DOC", and the first one
            ' that exists is used. If none exists, oColumn stays Nothing and reading FieldName
            ' throws into the Catch.
            Dim oColumn As DevExpress.XtraGrid.Columns.GridColumn
            oColumn = Me.SubSetGridView.Columns.ColumnByFieldName("Id")
            If oColumn Is Nothing Then oColumn = Me.SubSetGridView.Columns.ColumnByFieldName("ID")
            If oColumn Is Nothing Then oColumn = Me.SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")

            Dim indexRowSelected As Object
            ' The value comes from the first checked row, not the focused row; the check above
            ' makes it the only checked row. It stays an Object, so the > 0 test below is
            ' late-bound on whatever type the column holds.
            indexRowSelected = DirectCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)(oColumn.FieldName)

            ' A value of zero or less skips the process and goes to the message in the Else
            ' branch.
            If indexRowSelected > 0 Then
                Dim oBookId As Int32

                ' SetNumDocto is given the selected row's value before dtEnc is read, and row 0 of
                ' dtEnc supplies every parameter value below.
                oBookId = Me.CicloFirmasInfo.BookId
                SetProgramMessage("Obteniendo la informacion de la empresa...")

                oBook_Document = New CLS_Book_Document(New CLS_Book().GetBook(oBookId))
                oBook_Document.SetNumDocto(indexRowSelected)

                SetProgramMessage("Cargando los parametros...")
                Dim oParameters As Hashtable
                oParameters = New Hashtable
                Dim arrParameters As String()
                arrParameters = Nothing

                ' "Or" evaluates both sides. Exe parameters are read when either the button is an
                ' executable or its option type is executable, including Minetra buttons.
                If oButtonInfo.ProcessType = CLS_ButtonInfo.eType.Executable Or oButtonInfo.MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.Excecutable Then
                    ' Tokens are split on single spaces, so runs of spaces give empty tokens,
                    ' which the IsNullOrEmpty check skips. Each token names a dtEnc column; a
                    ' leading "&" is removed for the lookup but kept in the key. Example: "&FOLIO
                    ' NOMBRE" gives keys "&FOLIO" and "NOMBRE" with row 0's FOLIO and NOMBRE
                    ' values. Tokens that name no existing column are dropped.
                    arrParameters = oButtonInfo.ExeParameters.Trim.Split(" "c)
                    If arrParameters IsNot Nothing AndAlso arrParameters.Count > 0 Then
                        For Each iParameter As String In arrParameters
                            If Not String.IsNullOrEmpty(iParameter) Then
                                Dim ParamHasAmpersand As Boolean = InStr(iParameter, "&") > 0
                                iParameter = iParameter.Replace("&", "")
                                If Not String.IsNullOrEmpty(iParameter) AndAlso oBook_Document.dtEnc.Columns.Contains(iParameter) Then
                                    ' Hashtable.Add throws on a key that is already present, so a
                                    ' repeated token ends in the Catch message and no process
                                    ' runs.
                                    oParameters.Add(IIf(ParamHasAmpersand, String.Format("&{0}", iParameter), iParameter), oBook_Document.dtEnc.Rows(0)(iParameter))
                                End If
                            End If
                        Next
                    End If
                End If

                ' This block does not depend on the one above. When both apply, both add to the
                ' same table, and a key added by both throws.
                If oButtonInfo.ProcessType = CLS_ButtonInfo.eType.Minetra Then
                    Dim sExpressions As String()
                    ' Minetra parameters are ;-separated expressions, each split on "=".
                    sExpressions = oButtonInfo.MinetraParameters.Trim.Split(";")

                    For Each iexpression As String In sExpressions
                        ' Each expression is split on every "=", so "KEY=&COL" gives two pieces
                        ' and "A=B=C" gives three.
                        arrParameters = iexpression.Trim.Split("=")
                        If arrParameters IsNot Nothing AndAlso arrParameters.Count > 0 Then


                            Select Case oButtonInfo.MinetraOptionType
                                Case CLS_OptionTypeInfo.eMinetraElement.GPX,
                            CLS_OptionTypeInfo.eMinetraElement.Excecutable,
                            CLS_OptionTypeInfo.eMinetraElement.Process
                                    ' For these option types only exact name=column pairs count.
                                    ' "ID=&FOLIO" adds key ID with row 0's FOLIO value. An
                                    ' expression with no "=", more than one "=", or a column not
                                    ' in dtEnc adds nothing.
                                    Dim iColumn As String = If(arrParameters.Length = 2, arrParameters(1).Replace("&", ""), "")
                                    If arrParameters.Length = 2 AndAlso oBook_Document.dtEnc.Columns.Contains(iColumn) Then
                                        oParameters.Add(arrParameters(0), oBook_Document.dtEnc.Rows(0)(iColumn))
                                    End If
                                ' Other option types treat every piece, left or right of "=", as a
                                ' column name, with keys built as in the executable block. So
                                ' "A=&B" can add both A and &B when both columns exist. The empty
                                ' expression left by a trailing ";" is skipped.
                                Case Else
                                    For Each iParameter As String In arrParameters
                                        If Not String.IsNullOrEmpty(iParameter) Then
                                            Dim ParamHasAmpersand As Boolean = InStr(iParameter, "&") > 0
                                            iParameter = iParameter.Replace("&", "")
                                            If Not String.IsNullOrEmpty(iParameter) AndAlso oBook_Document.dtEnc.Columns.Contains(iParameter) Then
                                                oParameters.Add(IIf(ParamHasAmpersand, String.Format("&{0}", iParameter), iParameter), oBook_Document.dtEnc.Rows(0)(iParameter))
                                            End If
                                        End If
                                    Next


                            End Select

                        End If
                    Next
                End If

                ' ExecuteProcess gets the button definition and the table, which is empty when no
                ' token matched a column.
                Dim oProcess As CLS_Process
                oProcess = New CLS_Process
                oProcess.ExecuteProcess(oButtonInfo, oParameters)
            Else
                MessageBox.Show("No se pudo obtener el Id del Registro." & m_GrupoFirmanteId)

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Process_ItemClick: {0}", ex.Message))
        Finally
            ' Finally runs on every exit path, including the early Exit Sub returns, so the status
            ' text and cursor are reset each time.
            SetProgramMessage("")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Starts the given executable with the parameter string as its command line and blocks the
    ''' calling thread until the process exits, so a form calling it on the UI thread does not
    ''' respond meanwhile. A failure to start shows a message and is not passed on to the caller.
    ''' The Using block disposes the Process object after the wait.
    ''' </summary>
    Private Sub StartProcess(ProcessFullPath As String, Parameters As String)
        Try

            ' Use ProcessStartInfo class
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo(ProcessFullPath)

            startInfo.Arguments = Parameters

            ' Start the process with the info we specified.
            ' Call WaitForExit and then the using statement will close.
            Using oProcess As New Process()

                oProcess.StartInfo = startInfo
                oProcess.Start()

                oProcess.WaitForExit()

            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("StartProcess: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the batch-signing dialog for the grid's rows. It does nothing unless the grid has
    ''' rows, a signing cycle is set and batch signing is enabled on that cycle. A numbering series
    ''' (CLS_MatriculaInfo) must exist first. It is looked up, or created with the user's consent,
    ''' under a key taken from the workflow step or from the signing group, depending on the cycle
    ''' type.
    ''' </summary>
    Private Sub FirmasPorLoteBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FirmasPorLoteBarButtonItem.ItemClick
        Try
            If Me.SubSetGridView.RowCount > 0 Then
                If Not m_CicloFirmasInfo Is Nothing Then
                    If m_CicloFirmasInfo.ActivarFirmaLote Then
                        ' bCrear_Matricula ends True only when a series was found or an insert
                        ' reported success, and only then is the dialog opened.
                        Dim bCrear_Matricula As Boolean = False
                        Dim oMat As CLS_MatriculaInfo = Nothing
                        Dim oMat_BAL As New CLS_MatriculaBAL

                        Dim oGF As New CLS_GruposFirmantesInfo
                        Dim oGF_BAL As New CLS_GruposFirmantesBAL
                        'Validar el tipo de ciclo para asignar si se buscar la matricula sobre el Paso de flujo de trabajo o sobre el Grupo firmante.
                        If m_CicloFirmasInfo.TipodeCiclo = CLS_CicloDeFirmasInfo.eTipoDeCiclo.FlujoDeTrabajo Then
                            Dim oPasosFlujoDeTrabajoInfo As CLS_PasosFlujoDeTrabajoInfo
                            Dim oPasosFlujoDeTrabajoBAL As CLS_PasosFlujoDeTrabajoBAL
                            oPasosFlujoDeTrabajoInfo = New CLS_PasosFlujoDeTrabajoInfo
                            oPasosFlujoDeTrabajoBAL = New CLS_PasosFlujoDeTrabajoBAL

                            ' The user's signing group leads to the workflow step, and the step's
                            ' ClavePaso is the series key. If there is no signing group, an
                            ' exception is thrown and the Catch shows its message.
                            oGF = oGF_BAL.GetEntityObject(GrupoFirmanteId)
                            If Not oGF Is Nothing Then
                                oPasosFlujoDeTrabajoInfo = oPasosFlujoDeTrabajoBAL.GetEntityObjectByNumDoc(oGF.PasoFlujoTrabajo)
                            Else
                                Throw New Exception("El usuario no pertenece a ningún grupo firmante del ciclo de firma.")
                            End If
                            If Not oPasosFlujoDeTrabajoInfo Is Nothing Then
                                ' If the step is not found, oMat stays Nothing and the creation
                                ' prompt follows.
                                oMat = oMat_BAL.GetMatriculas(oPasosFlujoDeTrabajoInfo.ClavePaso)

                            End If
                            If oMat Is Nothing Then
                                ' OK creates a series named after the step key, starting at folio
                                ' 1. Cancel leaves without opening the dialog, though Finally
                                ' still runs.
                                If MessageBox.Show(String.Format("No se encontró una serie asociada a este paso de flujo de trabajo,{1}es necesario contar con una serie para poder continuar el proceso de firma por lotes{1}¿Desea generar la serie [{0}] y asociarla a este paso de flujo de trabajo?", oPasosFlujoDeTrabajoInfo.ClavePaso, vbNewLine), "Información", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                    Dim iRes As Integer
                                    oMat = New CLS_MatriculaInfo
                                    With oMat
                                        .Serie = oPasosFlujoDeTrabajoInfo.ClavePaso
                                        .Descripcion = oPasosFlujoDeTrabajoInfo.Descripcion
                                        .NextFol = 1
                                    End With
                                    ' An Insert result above zero counts as success. Zero or less
                                    ' leaves bCrear_Matricula False, so the method ends with no
                                    ' dialog and no message.
                                    iRes = oMat_BAL.Insert(oMat)
                                    If iRes > 0 Then bCrear_Matricula = True
                                Else
                                    Exit Sub
                                End If
                            Else
                                bCrear_Matricula = True
                            End If
                        Else
                            ' Cycles that are not workflow cycles key the series on the signing
                            ' group's Clave instead of a workflow step.
                            oGF = oGF_BAL.GetEntityObject(GrupoFirmanteId)
                            If Not oGF Is Nothing Then
                                oMat = oMat_BAL.GetMatriculas(oGF.Clave)
                            Else
                                Throw New Exception("El usuario no pertenece a ningún grupo firmante del ciclo de firma.")
                            End If
                            If oMat Is Nothing Then
                                ' This is the same create-or-cancel choice as in the workflow
                                ' branch, with the series named and described after the group.
                                If MessageBox.Show(String.Format("No se encontró una serie asociada a este grupo firmante,{1}es necesario contar con una serie para poder continuar el proceso de firma por lotes{1}¿Desea generar la serie [{0}] y asociarla a este grupo firmante?", oGF.Clave, vbNewLine), "Información", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                    Dim iRes As Integer
                                    oMat = New CLS_MatriculaInfo
                                    With oMat
                                        .Serie = oGF.Clave
                                        .Descripcion = oGF.Descripcion
                                        .NextFol = 1
                                    End With
                                    iRes = oMat_BAL.Insert(oMat)
                                    If iRes > 0 Then bCrear_Matricula = True
                                Else
                                    Exit Sub
                                End If
                            Else
                                bCrear_Matricula = True
                            End If

                        End If

                        If bCrear_Matricula Then

                            ' The dialog gets the series, the cycle and a new table copied from
                            ' the grid's DataView, so changes to that table do not reach the
                            ' grid's own data.
                            Using oForm As New xEBD440010
                                With oForm
                                    .MatriculaInfo = oMat
                                    .dtPendienteXFirmar = CType(Me.SubSetGridView.DataSource, DataView).ToTable()
                                    .CicloFirmasInfo = m_CicloFirmasInfo
                                    .GF = gf
                                    .ShowDialog()
                                End With
                            End Using
                            ' After the modal dialog closes, events are switched back on and the
                            ' update button is clicked to reload the grid. SubsetDataTable is then
                            ' taken from the grid's current data source.
                            bEnableEvents = True
                            Me.UpdateBarButtonItem.PerformClick()
                            Me.SubsetDataTable = Me.SubSetGridView.GridControl.DataSource
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            SetProgramMessage("")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Works as a one-shot: the tick clicks the update button to refresh, then disables the timer,
    ''' so there is one refresh each time the timer is enabled.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Me.UpdateBarButtonItem.PerformClick()
        Me.Timer.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the trimmed values of one column, taken from every checked row when the subset is
    ''' multi-select, or from the focused row otherwise. A null or blank column name returns
    ''' Nothing, as does any exception once its message is shown. A missing subset or no checked
    ''' rows gives an empty list. Example: checked rows holding " 101 " and "102" give {"101",
    ''' "102"}.
    ''' </summary>
    Private Function GetTargetAdresses(ColumnName As String) As List(Of String)
        GetTargetAdresses = Nothing
        Try
            If Not ColumnName Is Nothing AndAlso ColumnName.Trim() <> "" Then

                Dim oList As New List(Of String)

                If Not m_Subset Is Nothing Then
                    If m_Subset.MultiSelect Then
                        If Not TempGridCheckMarksSelection Is Nothing Then
                            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                                Dim iRows As Int32
                                For iRows = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                    ' A DBNull value turns into an empty string, so such rows add
                                    ' "" instead of being skipped.
                                    oList.Add(CType(TempGridCheckMarksSelection.GetSelectedRow(iRows), DataRowView)(ColumnName).ToString.Trim())

                                Next
                            End If
                        End If

                    Else
                        ' A cell value of Nothing throws on ToString, so the function returns
                        ' Nothing after showing the message.
                        oList.Add(Me.SubSetGridView.GetFocusedRowCellValue(ColumnName).ToString().Trim())

                    End If
                End If
                Return oList
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("EC560012.GetTargetAdresses: {0}", ex.Message))
        End Try
    End Function

#End Region

#Region "Workfow"
    ''' <summary>
    ''' Creates one ribbon button per configured process for the program, section and configuration.
    ''' Each button carries its CLS_ButtonInfo in Tag and is wired to ProcessButtonItem_ItemClick.
    ''' Entries that are Nothing or have an Id of 0 or below are skipped. Errors are rethrown as a
    ''' new Exception that carries only the message.
    ''' </summary>
    Public Function LoadProcessButtons(ProgramName As String, SectionName As String, ConfigurationId As Int32, ProcessRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup, LargeImageCollection As DevExpress.Utils.ImageCollection) As Boolean
        Try
            Dim oButtonInfo As New CLS_ButtonInfo With {.ProgramName = ProgramName, .ProgramSectionName = SectionName, .IdConfiguracion = ConfigurationId}
            Dim oButtonBAL As New CLS_Button

            Dim oButtonInfoCollection As List(Of CLS_ButtonInfo)
            oButtonInfoCollection = oButtonBAL.FindBy(oButtonInfo)

            If Not oButtonInfoCollection Is Nothing AndAlso oButtonInfoCollection.Count > 0 Then
                ' The ProcessesRibbonPageGroup field is made visible, while the buttons are added
                ' to the group passed in.
                Me.ProcessesRibbonPageGroup.Visible = True
                Dim iCont As Integer = 0
                For Each oButtonInfo In oButtonInfoCollection
                    If Not oButtonInfo Is Nothing AndAlso oButtonInfo.Id > 0 Then
                        ' The icon is read from IconPath when that file exists; otherwise it is
                        ' downloaded by button Id, and an empty download adds no image.
                        If File.Exists(oButtonInfo.IconPath) = False Then
                            Dim bytes As Byte() = oButtonBAL.DownloadIconImageFile(oButtonInfo.Id)
                            If Not bytes Is Nothing AndAlso bytes.Length > 0 Then
                                LargeImageCollection.AddImage(Image.FromStream(New IO.MemoryStream(bytes)))
                            End If
                        Else
                            LargeImageCollection.AddImage(Image.FromFile(oButtonInfo.IconPath))
                        End If
                        ' LargeImageIndex points at the last image in the collection. That is this
                        ' button's icon when one was added; otherwise it is an earlier button's
                        ' icon, or -1 if the collection is empty. Names use iCont, which counts
                        ' every list entry, skipped ones included, so a name matches the entry's
                        ' position in the list.
                        Dim oBarButtonItem As New DevExpress.XtraBars.BarButtonItem With {.Caption = oButtonInfo.Prompt, .Description = oButtonInfo.Description, .Name = "Button" & iCont, .LargeImageIndex = LargeImageCollection.Images.Count - 1, .Tag = oButtonInfo}
                        ProcessRibbonPageGroup.ItemLinks.Add(oBarButtonItem)
                        AddHandler oBarButtonItem.ItemClick, AddressOf ProcessButtonItem_ItemClick
                    End If
                    iCont += 1
                Next
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Runs a configured process button against the subset grid. Pending grid edits are saved
    ''' first, the button's tokens are turned into a Hashtable, the process is executed and the
    ''' subset data is reloaded. Nothing runs when m_Subset is Nothing. Errors are shown as a
    ''' message, and Finally clears the checkmarks in multi-select mode and restores the cursor.
    ''' </summary>
    Public Sub ProcessButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            If Not m_Subset Is Nothing AndAlso m_Subset.AllowEditOnGrid Then
                SetProgramMessage("Guardando la información en base de datos...")
                ' Focus moves to the ribbon, off the grid, before SaveData writes the editable
                ' grid data.
                Me.RibbonControl.Focus()
                SubsetWinForms.SaveData()
            End If

            Dim oBarButtonItem As DevExpress.XtraBars.BarButtonItem = DirectCast(e.Item, DevExpress.XtraBars.BarButtonItem)
            Dim oButtonInfo As CLS_ButtonInfo = DirectCast(oBarButtonItem.Tag, CLS_ButtonInfo)

            If Not m_Subset Is Nothing Then


                Dim oParameters As Hashtable
                oParameters = New Hashtable

                SetProgramMessage("Cargando los parametros...")
                Dim arrParameters As String()
                ' Executables use ExeParameters and every other type uses MinetraParameters. Both
                ' are split on single spaces, so no token can contain a space, and empty tokens
                ' are skipped below.
                If oButtonInfo.ProcessType = CLS_ButtonInfo.eType.Executable Then
                    arrParameters = oButtonInfo.ExeParameters.Trim.Split(" "c)
                Else
                    arrParameters = oButtonInfo.MinetraParameters.Trim.Split(" "c)
                End If

                If arrParameters IsNot Nothing AndAlso arrParameters.Count > 0 Then
                    For Each iParameter As String In arrParameters
                        If Not String.IsNullOrEmpty(iParameter) Then
                            ' Matching ignores case and surrounding spaces, but the key stored is
                            ' the token as written, so "&usr" gets the login under the key "&usr".
                            Select Case iParameter.Trim().ToUpper()
                                Case "&USR"
                                    oParameters.Add(iParameter, LORVAVEX.PROCNASA.gUsuario.Login)
                                Case "&PASS"
                                    oParameters.Add(iParameter, LORVAVEX.PROCNASA.gUsuario.Password)
                                ' A1 and A2 are passed through with themselves as the value.
                                Case "A1", "A2"
                                    oParameters.Add(iParameter, iParameter)
                                Case "&SESSIONID"
                                    Dim oMinetraNetSessionVariables As LORVAVEX.MINETRA.CoreFoundation.eBook.CLS_SESS_VARS
                                    oMinetraNetSessionVariables = New LORVAVEX.MINETRA.CoreFoundation.eBook.CLS_SESS_VARS
                                    Dim iSessionID As Integer = oMinetraNetSessionVariables.getSessionId
                                    oParameters.Add(iParameter, iSessionID)
                                Case Else
                                    ' A token without "=" names a grid column; a leading "&" is
                                    ' dropped for the lookup and put back in the key.
                                    If Not iParameter.Contains("=") Then
                                        Dim ParamHasAmpersand As Boolean = InStr(iParameter, "&") > 0
                                        iParameter = iParameter.Replace("&", "")

                                        ' Multi-select joins the column's values from all checked
                                        ' rows with commas and skips DBNull, so checked values 10,
                                        ' DBNull and 12 give "10,12". The key is added whenever
                                        ' the column exists, holding "" when nothing is checked.
                                        If m_Subset.MultiSelect Then
                                            If Not String.IsNullOrEmpty(iParameter) AndAlso CType(SubsetGridControl.DataSource, DataTable).Columns.Contains(iParameter) Then

                                                Dim sValue As String = ""
                                                Dim iRows As Int32
                                                For iRows = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                                    Dim oRow As DataRowView = DirectCast(TempGridCheckMarksSelection.GetSelectedRow(iRows), DataRowView)
                                                    If Not String.IsNullOrEmpty(iParameter) AndAlso oRow IsNot Nothing AndAlso oRow.Row.Table.Columns.Contains(iParameter) AndAlso Not IsDBNull(oRow.Item(iParameter)) Then
                                                        sValue &= IIf(String.IsNullOrEmpty(sValue), oRow.Item(iParameter), String.Format(",{0}", oRow.Item(iParameter)))
                                                    End If


                                                Next

                                                oParameters.Add(IIf(ParamHasAmpersand, String.Format("&{0}", iParameter), iParameter), sValue)
                                            End If
                                        Else
                                            ' Single-select reads only the focused row. A missing
                                            ' row, a missing column or a DBNull value adds no key
                                            ' at all.
                                            Dim oRow As DataRow = SubSetGridView.GetFocusedDataRow()
                                            If Not String.IsNullOrEmpty(iParameter) AndAlso oRow IsNot Nothing AndAlso oRow.Table.Columns.Contains(iParameter) AndAlso Not IsDBNull(oRow.Item(iParameter)) Then
                                                oParameters.Add(IIf(ParamHasAmpersand, String.Format("&{0}", iParameter), iParameter), oRow.Item(iParameter))
                                            End If

                                        End If

                                    Else
                                        Dim expressions As String()
                                        expressions = Split(iParameter, ";")

                                        If expressions IsNot Nothing AndAlso expressions.Count > 0 Then
                                            For Each i As String In expressions
                                                ' A ;-separated piece without "=", such as the empty
                                                ' one after a trailing ";", is passed over. Every other
                                                ' piece is name=column: the name left of the first "="
                                                ' becomes the key, and
                                                ' the column right of it supplies the value. For
                                                ' "ID=&FOLIO;NOM=NOMBRE", key ID gets the FOLIO
                                                ' value and key NOM gets the NOMBRE value. An "&" in
                                                ' the column part is stripped and does not change
                                                ' the key.
                                                If InStr(i, "=") = 0 Then Continue For
                                                ' InStr is 1-based, so Substring(0, pos - 1) takes
                                                ' the text before the first "=" and Substring(pos)
                                                ' takes the text after it. For "ID=&FOLIO" pos is 3,
                                                ' which gives "ID" and "&FOLIO".
                                                Dim iParamName As String = i.Substring(0, InStr(i, "=") - 1)

                                                Dim iExpression As String = i.Substring(InStr(i, "="))


                                                ' An empty right side, as in "ID=", adds nothing.
                                                If Not String.IsNullOrEmpty(iExpression) Then
                                                    Dim ParamHasAmpersand As Boolean = InStr(iExpression, "&") > 0
                                                    iParameter = iExpression.Replace("&", "")

                                                    If m_Subset.MultiSelect Then

                                                        Dim sValue As String = ""
                                                        Dim iRows As Int32
                                                        For iRows = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                                            Dim oRow As DataRowView = DirectCast(TempGridCheckMarksSelection.GetSelectedRow(iRows), DataRowView)
                                                            If Not String.IsNullOrEmpty(iParameter) AndAlso oRow IsNot Nothing AndAlso oRow.Row.Table.Columns.Contains(iParameter) AndAlso Not IsDBNull(oRow.Item(iParameter)) Then
                                                                sValue &= IIf(String.IsNullOrEmpty(sValue), oRow.Item(iParameter), String.Format(",{0}", oRow.Item(iParameter)))
                                                            End If


                                                        Next

                                                        ' Unlike the plain-column path, this adds the key
                                                        ' without checking that the column exists, so a
                                                        ' missing column gives iParamName an empty string.
                                                        oParameters.Add(iParamName, sValue)
                                                    Else
                                                        Dim oRow As DataRow = SubSetGridView.GetFocusedDataRow()
                                                        If Not String.IsNullOrEmpty(iParameter) AndAlso oRow IsNot Nothing AndAlso oRow.Table.Columns.Contains(iParameter) AndAlso Not IsDBNull(oRow.Item(iParameter)) Then
                                                            oParameters.Add(iParamName, oRow.Item(iParameter))
                                                        End If

                                                    End If
                                                End If
                                            Next
                                        End If

                                    End If
                            End Select

                        End If
                    Next
                End If

                Dim oProcess As CLS_Process
                oProcess = New CLS_Process
                oProcess.ExecuteProcess(oButtonInfo, oParameters)

                SetProgramMessage("Cargando datos...")
                ' Data is reloaded only when the subset has no filter questions. If the subset
                ' lists processes, it reloads once for each entry whose ProcessName equals the
                ' button's Prompt and whose UpdateAfterExecution is set, so no match means no
                ' reload. With no process list it always reloads.
                If Not SubsetWinForms.HasFilterQuestions Then
                    SetProgramMessage("Cargando los datos del subconjunto...")
                    If Not m_Subset.Processes Is Nothing AndAlso m_Subset.Processes.Count > 0 Then
                        For Each iProcess As CLS_SubsetProcessInfo In m_Subset.Processes
                            If iProcess.ProcessName = oButtonInfo.Prompt And iProcess.UpdateAfterExecution Then
                                SubsetWinForms.LoadDataSource()
                            End If
                        Next
                    Else
                        SubsetWinForms.LoadDataSource()
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("ProcessButtonItem_ItemClick: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            ' In multi-select mode the checkmarks are cleared after every run, whether it
            ' succeeded or failed, so the next button starts with an empty selection.
            If Not m_Subset Is Nothing AndAlso m_Subset.MultiSelect Then TempGridCheckMarksSelection.ClearSelection()

            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region


End Class

End Namespace
