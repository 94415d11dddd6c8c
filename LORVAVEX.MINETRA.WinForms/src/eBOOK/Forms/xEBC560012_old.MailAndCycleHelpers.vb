' Partial part of a ribbon form that holds helpers around a subset grid and a signature cycle:
' emailing a document through an editable template and the client SMTP settings, reading selected
' ids, rebinding and annotating the grid's table, loading schedule settings, formatting per-step
' date columns, building ribbon buttons for extra processes, and running a terminal stored
' procedure over validated rows. The members share form state, mainly m_Subset, m_CicloFirmasInfo,
' SubSetGridView and SubsetDataTable. Rebinding the grid regenerates its columns, so any column
' formats set earlier must be applied again after each rebind.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing.Drawing2D
Imports System.IO
Imports DevExpress.XtraReports.UI
Imports LORVAVEX.PROCNASA.WinForms.eBook.Classes
Imports LORVAVEX.MINETRA.WinForms.eBook.Classes
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.Eclipse.Aguila2m.WinForms.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.Eclipse.Aguila2m.WinForms.Aguila2m
Imports LORVAVEX.PROCNASA.WinForms.Grid.Classes.Views
Imports LORVAVEX.PROCNASA.SDK.Aguila2m.This.entityObjects
Imports LORVAVEX.PROCNASA.SDK.CoreFoundation.Aguila2m.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.Forms
Partial Public Class xEBC560012_old
    Inherits eBookGeneralRibbonForm

#Region "private class variables"

#End Region

    ''' <summary>
    ''' Sends one document to a single address: the subset's template is read, shown for editing
    ''' with the document id and recipient, and only a non-Nothing result from that edit step is
    ''' mailed, using the SMTP server, port, login, password and SSL flag from the client
    ''' configuration.
    ''' </summary>
    Private Sub EnviaCorreo(Document_ID As Integer, E_mail As String)
        Try
            Dim Destinatarios As New List(Of String)
            Destinatarios.Add(E_mail)

            Dim ConfiguracionCorreos As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo

            ConfiguracionCorreos = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Email.GetOrEditEmailTemplateConfig(m_Subset.EmailTemplate)
            Using f As New xFrmMailTemplate
                With f
                    .SenderEmailAddress = ConfiguracionCorreos.EmailSender
                    ' When the template already names a sender, the sender field is locked so the
                    ' address cannot be changed.
                    If Not (.SenderEmailAddress.Trim = "") Then
                        .EmailTextEdit.Properties.ReadOnly = True
                    End If
                    .DocumentId = Document_ID
                    .IdMailTemplate = ConfiguracionCorreos.Id
                    .EmailBody = ConfiguracionCorreos.Body
                    .DisplayName = ConfiguracionCorreos.DisplayName
                    .SenderEmailAddress = ConfiguracionCorreos.EmailSender
                    .Subject = ConfiguracionCorreos.Subject
                    .DisplaySaveButton = False
                    .IntegradorId = 0
                End With

                If ConfiguracionCorreos Is Nothing Then Exit Sub

                ' The edit step returns the template to mail, and its recipients, subject, body
                ' and attachment paths are what get sent, not the values set on the form above;
                ' Nothing means no mail is sent.
                ConfiguracionCorreos = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Email.ShowAndEditEmailTemplateConfig(ConfiguracionCorreos, Document_ID, Destinatarios, 0)

                If ConfiguracionCorreos IsNot Nothing Then

                    Dim ConfigurationBal As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_ClientConfiguration()
                    Dim Configuracion As CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo = ConfigurationBal.GetConfig

                    ' SMTP settings come from the client configuration, while sender, display
                    ' name, recipients, subject, body and files come from the edited template.
                    PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(Configuracion.SmtpServer, Configuracion.SmtpPort, Configuracion.SmtpLogin, _
                                                                      Configuracion.SmtpPass, ConfiguracionCorreos.EmailSender, ConfiguracionCorreos.DisplayName, ConfiguracionCorreos.Destinatarios, _
                                                                      ConfiguracionCorreos.Subject, ConfiguracionCorreos.Body, False, True, _
                                                                      ConfiguracionCorreos.FilesPath, Configuracion.SmtpSSL)

                End If
            End Using
        Catch ex As Exception
            ' Any failure is raised again as a plain Exception that carries only the original
            ' message, so callers lose the original exception type.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the values of the given column for the rows the user picked. In multi-select mode
    ''' every checked row is read through its DataRowView, for example 3 checked rows give an array
    ''' of length 3; with none checked the result is Nothing, not an empty array. Otherwise a
    ''' one-element array holds the focused row's value.
    ''' </summary>
    Private Function GetSelectedIds(ByVal Column As GridColumn) As Integer()
        If m_Subset.MultiSelect Then
            If (TempGridCheckMarksSelection.SelectedCount > 0) Then
                Dim Ids(TempGridCheckMarksSelection.SelectedCount - 1) As Integer
                For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Ids(i) = CInt(CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)(Column.FieldName))
                Next
                Return Ids
            Else
                Return Nothing
            End If
        Else
            Dim Ids(0) As Integer
            Ids(0) = CInt(SubSetGridView.GetFocusedRowCellValue(Column))
            Return Ids
        End If
    End Function
    Private Sub UpdateSubsetGridView()
        ' Clearing first lets PopulateColumns rebuild the columns from the table's current schema,
        ' which also drops any formats set on the old columns.
        SubSetGridView.Columns.Clear()
        SubSetGridView.GridControl.DataSource = SubsetDataTable
        SubSetGridView.PopulateColumns()
    End Sub

    ''' <summary>
    ''' Copies each message row's Mensaje into the subset row whose id column matches that row's Id.
    ''' The filter quotes the value, so Id 15 with field DocId becomes "DocId = '15'". Message ids
    ''' with no match are skipped, and only the first match is updated.
    ''' </summary>
    Private Sub SubsetMessageAdd(ColumnId As DevExpress.XtraGrid.Columns.GridColumn, Mensajes As DataTable)
        For Each Row As DataRow In Mensajes.Rows
            Dim CurrentDataRow() As DataRow

            CurrentDataRow = SubsetDataTable.Select(String.Format("{0} = '{1}'", ColumnId.FieldName, Row("Id")))

            If CurrentDataRow IsNot Nothing AndAlso CurrentDataRow.Length > 0 Then
                CurrentDataRow(0).BeginEdit()
                CurrentDataRow(0).Item("Mensaje") = Row("Mensaje")
                CurrentDataRow(0).EndEdit()
            End If
        Next
    End Sub

#Region "Firmas V2+"

    ''' <summary>
    ''' Loads the schedule settings only once, while none are held: the cycle's own ScheduleId is
    ''' used when it is positive, otherwise the settings stored under the key "iAgendaSistema".
    ''' </summary>
    Public Sub LoadScheduleConfiguration()
        If m_ScheduleConfigInfo Is Nothing Then
            Dim Bal As New CLS_ScheduleConfigBAL
            ''Configuracion de agenda por defecto
            If Not m_CicloFirmasInfo Is Nothing AndAlso m_CicloFirmasInfo.ScheduleId > 0 Then
                m_ScheduleConfigInfo = Bal.GetScheduleConfig(m_CicloFirmasInfo.ScheduleId)
            Else
                m_ScheduleConfigInfo = Bal.GetScheduleConfig("iAgendaSistema")
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' For signature type 4 only, gives the creation date and each step's seen and signed date
    ''' columns a 12-hour date-time format with an AM/PM marker.
    ''' </summary>
    Public Sub setDefaultHistorialFirmas()
        Try
            Dim FirmantesBal As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_GruposFirmantesBAL
            Dim FirmantesBalPasos As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_PasosFlujoDeTrabajoBAL
            Dim IniciaFirmas As Object = PROCNASA.GLOBAL.gUsuario.Iniciales

            If m_TipoFirma = 4 Then
                SubSetGridView.BestFitColumns()
                'Obtenemos la informacion de los pasos del flujo de trabajo
                Dim PasosDt As DataTable = Nothing

                ' Step-type cycles read their steps from the workflow-step layer and take the key
                ' from ClavePaso; other cycles read signer groups and take it from Clave.
                If m_CicloFirmasInfo.TipodeCiclo = CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_CicloDeFirmasInfo.eTipoDeCiclo.Pasos Then
                    PasosDt = FirmantesBalPasos.GetEntityObject_dt(m_CicloFirmasInfo.Id)
                Else
                    PasosDt = FirmantesBal.GetEntityObjects(m_CicloFirmasInfo.Id)
                End If

                If Not PasosDt Is Nothing Then
                    Dim PasoProperty As String = String.Empty

                    SubSetGridView.Columns("FechaCreacion").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    SubSetGridView.Columns("FechaCreacion").DisplayFormat.FormatString = "yyyy-MM-dd h:mm:ss tt"

                    For Each dr As DataRow In PasosDt.Rows

                        ' A key such as A1 addresses the columns A1_FechaVisto and A1_FechaFirma,
                        ' so every step in the list needs both columns in the grid.
                        PasoProperty = CStr(dr(If(m_CicloFirmasInfo.TipodeCiclo = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Pasos, "ClavePaso", "Clave")))

                        SubSetGridView.Columns(PasoProperty & "_FechaVisto").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        SubSetGridView.Columns(PasoProperty & "_FechaVisto").DisplayFormat.FormatString = "yyyy-MM-dd h:mm:ss tt"

                        SubSetGridView.Columns(PasoProperty & "_FechaFirma").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        SubSetGridView.Columns(PasoProperty & "_FechaFirma").DisplayFormat.FormatString = "yyyy-MM-dd h:mm:ss tt"
                    Next
                End If
            End If
        Catch

        End Try


    End Sub

    ''' <summary>
    ''' Fills the processes ribbon group with one button per process configured for program
    ''' xEBC560000, section Procedimientos and the current signer group. Returns True when at least
    ''' one process is found, False when none is found, and also False after an error, which is
    ''' shown in a message box.
    ''' </summary>
    Public Function LoadAdditionalProcess() As Boolean
        Try
            Dim ButtonInfo As New CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ButtonInfo

            With ButtonInfo
                .ProgramName = CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eProgramName.xEBC560000.ToString
                .ProgramSectionName = CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eSectionProgramName.Procedimientos.ToString
                .IdConfiguracion = GrupoFirmanteId
            End With
            Dim ButtonBusinessLayer As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_Button
            Dim ButtonsInfoCollection As List(Of CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ButtonInfo)

            ButtonsInfoCollection = ButtonBusinessLayer.FindBy(ButtonInfo)

            If ButtonsInfoCollection IsNot Nothing AndAlso ButtonsInfoCollection.Count > 0 Then
                ProcessesRibbonPageGroup.ItemLinks.Clear()
                ProcessesRibbonPageGroup.Visible = True
                Dim i As Integer = 0

                ' The counter i advances for every entry, including skipped ones, so image keys
                ' and button names stay tied to list position.
                For Each Button As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ButtonInfo In ButtonsInfoCollection
                    If Button IsNot Nothing AndAlso Button.Id > 0 Then
                        Dim IconImage As System.Drawing.Image = Nothing
                        ' An icon path that does not exist on this machine falls back to
                        ' downloading the image bytes, and an empty download leaves the button
                        ' without an icon of its own.
                        If Not System.IO.File.Exists(Button.IconPath) Then
                            Dim Buffer As Byte() = ButtonBusinessLayer.DownloadIconImageFile(Button.Id)
                            If Buffer IsNot Nothing AndAlso Buffer.Length > 0 Then
                                IconImage = System.Drawing.Image.FromStream(New System.IO.MemoryStream(Buffer))
                            End If
                        Else
                            IconImage = System.Drawing.Image.FromFile(Button.IconPath)
                        End If
                        If Not IconImage Is Nothing Then LargeImageCollection.AddImage(IconImage, "Button" & i)
                        ' Without an icon the index stays 0, so the button shows the first image
                        ' in the collection.
                        Dim LargeImageIndex As Integer = 0
                        If Not IconImage Is Nothing Then LargeImageIndex = LargeImageCollection.Images.IndexOf(LargeImageCollection.Images("Button" & i))
                        Dim TooltipController As New DevExpress.Utils.SuperToolTip
                        Dim SuperToolTipSetupArgs As New DevExpress.Utils.SuperToolTipSetupArgs
                        SuperToolTipSetupArgs.Title.Text = Button.Prompt
                        SuperToolTipSetupArgs.Contents.Text = Button.Description
                        SuperToolTipSetupArgs.ShowFooterSeparator = True
                        SuperToolTipSetupArgs.Footer.Text = "Northwind Tools"
                        TooltipController.Setup(SuperToolTipSetupArgs)
                        Dim ButtonItem As New DevExpress.XtraBars.BarButtonItem
                        With ButtonItem
                            .Caption = Button.Prompt
                            .Description = Button.Description
                            .Name = "Button" & i
                            .LargeImageIndex = LargeImageIndex
                            ' The Tag keeps the process record so the shared click handler can
                            ' tell which process was chosen.
                            .Tag = Button
                            .SuperTip = TooltipController
                        End With
                        ProcessesRibbonPageGroup.ItemLinks.Add(ButtonItem)
                        AddHandler ButtonItem.ItemClick, AddressOf ProcessesButtonItem_ItemClick
                    End If
                    i += 1
                Next
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs the cycle's terminal procedure once for each grid row marked Validado, passing row
    ''' values as parameters. It returns early when the cycle has no terminal process or the grid is
    ''' empty. The Finally block runs on every path, those early returns included, so the wait form
    ''' is closed, the timer restarts at one second and the message is cleared even when nothing
    ''' ran.
    ''' </summary>
    Public Sub EjecutaProcesoTerminal()
        Try
            If Not m_CicloFirmasInfo.ProcesoTerminalCiclo > 0 Then Return
            If Not SubSetGridView.RowCount > 0 Then Return
            If Not SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.ShowWaitForm()
            End If

            SplashScreenManager1.SetWaitFormDescription("Comprobando Documentos Validados...")
            Dim totProceso As Integer = 0

            Dim PaqueteInfo As New CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProceduresDbInfo
            Dim colparamsinfo As New List(Of CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo)
            Dim PaqueteBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ProceduresDbBAL
            Dim ParametroBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ProgramParametersBAL

            SetProgramMessage("Sacamos el nombre de la columna Validado")
            Dim ColumnaValidado As GridColumn = SubSetGridView.Columns.ColumnByFieldName("Validado")

            Dim idProceso As Integer = m_CicloFirmasInfo.ProcesoTerminalCiclo
            ' The procedure record supplies the stored procedure name, and the parameter list
            ' decides which row values are sent.
            PaqueteInfo = PaqueteBAL.GetEntityObjects(idProceso)
            colparamsinfo = ParametroBAL.GetEntityObjectsList(idProceso)

            SplashScreenManager1.SetWaitFormDescription("Ejecutando Proceso Terminal...")
            For i As Integer = 0 To SubSetGridView.RowCount - 1
                ' Only rows whose Validado cell equals True are sent to the procedure. The rest,
                ' an empty cell among them, are just counted past.
                If Not IsDBNull(SubSetGridView.GetRowCellValue(i, ColumnaValidado)) AndAlso SubSetGridView.GetRowCellValue(i, ColumnaValidado) = True Then
                    Dim ht As New Hashtable
                    For Each par As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo In colparamsinfo
                        For Each a As GridColumn In SubSetGridView.Columns
                            ' A parameter matches a column when its name, minus the first
                            ' character and compared without case, equals the field name; for
                            ' example @DocumentoId matches column DocumentoId. Two columns
                            ' matching one parameter would make Add throw, which ends the whole
                            ' run.
                            If par.Name.ToUpper.Substring(1, par.Name.Length - 1) = a.FieldName.ToUpper Then
                                ht.Add(par.Name, SubSetGridView.GetRowCellValue(i, a.FieldName))
                            End If
                        Next
                    Next
                    ' The procedure is called as usp_ followed by the record's name, once per
                    ' validated row, on the system connection.
                    PROCNASA.DataAccess.SqlHelper.ExecuteStoredProcedure(String.Format("usp_{0}", PaqueteInfo.Name), ht, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 0)
                    totProceso += 1
                End If
                ' The last row updates the wait form text so the user sees the loop is ending.
                If i = SubSetGridView.RowCount - 1 Then
                    SplashScreenManager1.SetWaitFormDescription("Finalizando Proceso Terminal...")
                End If
            Next
            SplashScreenManager1.SetWaitFormDescription("Terminando Comprobación...")
        Catch ex As Exception
            MessageBox.Show(String.Format("EjecutaProcesoTerminal: {0}", ex.Message))
        Finally
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            Timer.Interval = 1000
            Timer.Enabled = True
            SetProgramMessage("")
        End Try
    End Sub

End Class
End Namespace
