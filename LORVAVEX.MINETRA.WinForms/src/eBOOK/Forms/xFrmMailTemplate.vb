' Edits one mail template (sender address, display name, subject, HTML body, recipients, attached
' files and reports) and can also send it. The caller sets the public properties before showing
' the form. Load then uses IntegradorId, or failing that SourceId, to find a book. It lists that
' book's header columns as @variables, replaces those variables with the values of the document
' chosen by DocumentId, and loads the attachments and report links stored for IdMailTemplate. Save
' validates the form and hands back the file paths and report ids. Send validates, stores one
' message record per recipient and exports the attached Crystal reports to PDF. Both close the
' form with DialogResult.OK so the caller can read the results.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.CheckedComboBoxEdit
Imports DevExpress.XtraEditors.Controls

Namespace eBook.Forms
Public Class xFrmMailTemplate : Inherits eBookGeneralRibbonForm
    ''' <summary>
    ''' Document number used as the NUM_DOC filter in Load and as the only report parameter when
    ''' Send exports reports; 0 means no document is selected.
    ''' </summary>
    Private m_DocumentId As Integer
    ''' <summary>
    ''' Id of the stored template; when it is greater than 0, Load reads its attachments and report
    ''' relations, and it is passed on to the attachment control.
    ''' </summary>
    Private m_IdMailTemplate As Integer
    ''' <summary>
    ''' Attachment paths handed back to the caller; filled from the attachment control on Save and
    ''' Send, and Send also appends exported report PDFs to it.
    ''' </summary>
    Private m_FilesPath As List(Of String)
    ''' <summary>
    ''' Ids of attached reports; only Save fills it, Send leaves it unchanged.
    ''' </summary>
    Private m_ReportList As List(Of Integer)

    'Para loc aso que se pueda tomar la informacion de la tabla de los integradores correspondiente al n de contrato
    Private m_IntegradorId As Integer

    Public Property DocumentId() As Integer
        Get
            Return m_DocumentId
        End Get
        Set(ByVal value As Integer)
            m_DocumentId = value
        End Set
    End Property

    Public Property IdMailTemplate() As Integer
        Get
            Return m_IdMailTemplate
        End Get
        Set(ByVal value As Integer)
            m_IdMailTemplate = value
        End Set
    End Property

    Public Property FilesPath() As List(Of String)
        Get
            Return m_FilesPath
        End Get
        Set(ByVal value As List(Of String))
            m_FilesPath = value
        End Set
    End Property

    Public Property ReportList() As List(Of Integer)
        Get
            Return m_ReportList
        End Get
        Set(ByVal value As List(Of Integer))
            m_ReportList = value
        End Set
    End Property

    ''' <summary>
    ''' When greater than 0, Load takes the integrator path: it reads the integrator configuration,
    ''' then the book it points to, and SourceId is ignored.
    ''' </summary>
    Public Property IntegradorId() As Integer
        Get
            Return m_IntegradorId
        End Get
        Set(ByVal value As Integer)
            m_IntegradorId = value
        End Set
    End Property


    ''' <summary>
    ''' Book id used by Load only when IntegradorId is 0 or less; on this path variables are always
    ''' replaced whenever a matching row exists, whatever the Save button shows.
    ''' </summary>
    Public Property SourceId As Integer

    ''' <summary>
    ''' Stored in the ribbon's static caption item, not in the window title; Load sets the title
    ''' separately.
    ''' </summary>
    Public Property FormName() As String
        Get
            Return FormNameBarStaticItem.Caption
        End Get
        Set(ByVal value As String)
            FormNameBarStaticItem.Caption = value
        End Set
    End Property

    Public Property SenderEmailAddress() As String
        Get
            Return EmailTextEdit.Text
        End Get
        Set(ByVal value As String)
            EmailTextEdit.Text = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return DisplayNameTextEdit.Text
        End Get
        Set(ByVal value As String)
            DisplayNameTextEdit.Text = value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return SubjectTextEdit.Text
        End Get
        Set(ByVal value As String)
            SubjectTextEdit.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets only the inner HTML of the editor's body, so the value holds no html or head
    ''' wrapper.
    ''' </summary>
    Public Property EmailBody() As String
        Get
            Return BodyHtmlEditor.BodyInnerHTML
        End Get
        Set(ByVal value As String)
            BodyHtmlEditor.BodyInnerHTML = value
        End Set
    End Property

    Public Property SendViaMinetraWebService() As Boolean
        Get
            Return SendViaMinetraWebServiceCheckEdit.Checked
        End Get
        Set(ByVal value As Boolean)
            SendViaMinetraWebServiceCheckEdit.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' IIf returns Object, so the chosen BarItemVisibility value is converted back when it is
    ''' assigned.
    ''' </summary>
    Public WriteOnly Property DisplaySendButton As Boolean
        Set(value As Boolean)
            SendBarButtonItem.Visibility = IIf(value, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
        End Set
    End Property

    ''' <summary>
    ''' Also decides what Load does: a hidden Save button makes the integrator path replace
    ''' variables with document values and show the plain recipients box. So this must be set before
    ''' the form loads.
    ''' </summary>
    Public WriteOnly Property DisplaySaveButton As Boolean
        Set(value As Boolean)
            SaveBarButtonItem.Visibility = IIf(value, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)


            'Si me cargo la información de base de datos, deshabilita la opcion de guardar.. desde ella se hacen los diferentes procesos, aca solo se llena, no se envia, no se guarda y no se edita.
            '09-03-23 -> Revision
            ReportBarButtonItem.Visibility = IIf(value, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
        End Set
    End Property


    Public WriteOnly Property DisplayDestinatario As Boolean
        Set(value As Boolean)
            'Si es la primera vez no se llena el destinatario obviamente, para eso está el combo de elección desde plantilla, ya la llena.
            'pero si ya se guardo y se está llenando es porque desde antes todo se tenia o cargaba de la plantilla, ya no hay que preocuparse por ella en el contrato
            'ellos solo van a cambiar la plantilla si desea, pero no se va a tocar directameente su información, ya que para eso se utiliza..
            ComboBoxEdit1.Visible = value
            DestinoLabelControl.Visible = value
            ' The plain recipients box is hidden whatever value is given; on the integrator path
            ' with Save hidden, and on the path with neither id set, Load shows it again later.
            DestinosTextEdit.Visible = False
            VariablesBarEditItem.Visibility = IIf(value, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)

        End Set
    End Property

    ''' <summary>
    ''' When true, Load clicks Send by code once it has finished, so the mail goes out without the
    ''' user pressing anything.
    ''' </summary>
    Public Property SendMail As Boolean

    ''' <summary>
    ''' Every property that Load reads (ids, body, subject, button visibility) must be set before
    ''' the form is shown, because Load reads them only once.
    ''' </summary>
    Private Sub xFrmMailTemplate_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' bStart comes from the base form; clearing it here makes the body run only once even if
        ' Load is raised again.
        If Me.bStart Then
            Me.bStart = False
            ' bEnableEvents is cleared while loading so the Send and Save handlers, which check
            ' it, do nothing until Finally sets it again.
            If Me.bEnableEvents Then
                Me.bEnableEvents = False

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Me.Text = My.Resources.AssemblyName
                FormName = "xFrmMailTemplate"


                ' Lo primero que valida es si se llama desde la tabla de los integradores para cargar informacion.

                Try

                    'Esto porque sabemos que si estamos guardando en la tabla eBook.xx_Integradores Config hay un Id de Integrador y ese mismo se guarda en la tabla MailTemplate,
                    'por eso con ese id puedo consultar y obtener el bookID y el numero de cto... desarrollado.
                    If IntegradorId > 0 Then

                        ' The integrator configuration links this template to a book; from it the
                        ' code gets BookId and from the book its TemplateId.
                        Dim objIntegradorCFG As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_IntegradorConfigBAL
                        Dim objConfig As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_IntegradorConfigInfo


                        objConfig = objIntegradorCFG.GetEntityObject(IntegradorId)

                        ' A missing configuration, or one with Id 0, skips all variable loading;
                        ' the attachment step below still runs.
                        If Not objConfig Is Nothing AndAlso objConfig.Id > 0 Then

                            Dim objBook As New CoreFoundation.eBook.BusinessLayer.CLS_Book
                            Dim objInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                            objInfo = objBook.GetBook(objConfig.BookId)

                            If Not objInfo Is Nothing AndAlso objInfo.Id > 0 Then

                                'Sirve para llenar la combo y el resto de controles con la ayuda de la info.
                                Dim Filtro As String
                                ' With no document, the filter "1 > 2" is a condition that is
                                ' never true, so no rows should come back. The Rows.Count check
                                ' below then skips replacement, while the columns can still fill
                                ' the variables list.
                                Filtro = IIf(m_DocumentId > 0, String.Format("NUM_DOC = {0}", DocumentId), "1 > 2")
                                Dim objBooks As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(objInfo.Id, Filtro)

                                ' The dataset is built from the book's id, which differs from
                                ' IntegradorId; only its header columns and its first row are
                                ' used.
                                If Not objBooks Is Nothing AndAlso objBooks.HeaderTable.Columns.Count > 0 Then

                                    ' An empty first entry lets the user pick "no variable";
                                    ' choosing it makes VariablesBarEditItem_EditValueChanged
                                    ' append only a space.
                                    VariablesRepositoryItemComboBox.Items.Add("")

                                    For Each column As DataColumn In objBooks.HeaderTable.Columns
                                        VariablesRepositoryItemComboBox.Items.Add(String.Format("@{0}", column.ColumnName))
                                        'Con esto no necesito general de nuevo en plantilla el correo
                                        'de esta forma solo lo guarda a solo registro de esa informacion.
                                        '09-03-23 -> Revision
                                        If SaveBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never AndAlso objBooks.HeaderTable.Rows.Count > 0 Then

                                            ' Each column replaces every "@Column" text in body,
                                            ' subject and recipients with the value from row 0.
                                            ' For example, a column NUM_DOC with value 125 turns
                                            ' "Doc @NUM_DOC" into "Doc 125". Columns are handled
                                            ' in order, so a column whose name is the start of
                                            ' another column's name is replaced inside the longer
                                            ' token as well.
                                            BodyHtmlEditor.BodyInnerHTML = BodyHtmlEditor.BodyInnerHTML.Replace(String.Format("@{0}", column.ColumnName), objBooks.HeaderTable.Rows.Item(0).Item(column.ColumnName).ToString())
                                            SubjectTextEdit.Text = SubjectTextEdit.Text.Replace(String.Format("@{0}", column.ColumnName), objBooks.HeaderTable.Rows.Item(0).Item(column.ColumnName).ToString())
                                            DestinosTextEdit.Text = DestinosTextEdit.Text.Replace(String.Format("@{0}", column.ColumnName), objBooks.HeaderTable.Rows.Item(0).Item(column.ColumnName).ToString())


                                        End If
                                        '09-03-23 Revision
                                    Next

                                End If

                                'Requerimiento 08/07/2021
                                'Las direcciones de correos de los destinatarios se tomarán de las variables del contrato(a la plantilla tiene que  enviarsele el parámetro de la búsqueda: NunContrato

                                Dim objPlantilla As New CoreFoundation.eBook.BusinessLayer.CLS_Template
                                ' Only the Id is set; the template's email fields are then read
                                ' through Fields to offer the recipient variables.
                                objPlantilla.Id = objInfo.TemplateId

                                Dim Campos As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection

                                Campos = objPlantilla.Fields.GetEmailFields
                                'REQUERIMIENTO
                                'en estos casos podriamos enviar programticamente un valor de la combo y que no se pongan las comillas.

                                Dim PreviousValue As String = ComboBoxEdit1.Text
                                ' Each email field is offered as "@FieldName" in the recipient
                                ' combo; the Items collection is added to and never cleared here.
                                For Each item As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields In Campos
                                    ComboBoxEdit1.Properties.Items.Add(String.Format("@{0}", item.FieldName))
                                Next

                                ' Puts back whatever text the combo showed before the items were
                                ' added, so loading the list does not change the chosen recipient.
                                ComboBoxEdit1.Text = PreviousValue


                                '09-03-23 -> Revision
                                'Si es una fase 2 o más no podemos enviar datos por defecto, deben esperar los co llamados como estaba normalmente, con base en la plantilla
                                'se arma el destinatario, ya que solo es en la primera fase donde desde el contrato necestamos que el proveedor o
                                'el que lo esté llenando le aparezca por defecto sus correos que necesitó la primera vez que aprobo o llendo algun dato...
                                'la segunda fase es donde ya vienen algunos elementos aprobado
                                If SaveBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never Then

                                    ' With Save hidden, the recipients come from the plain text
                                    ' box, where the variables were already replaced, so the combo
                                    ' and the variables picker are hidden.
                                    ComboBoxEdit1.Visible = False
                                    DestinoLabelControl.Visible = True
                                    DestinosTextEdit.Visible = True
                                    VariablesBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                                End If

                            End If


                        End If

                    ElseIf SourceId > 0 Then


                        Dim objBook As New CoreFoundation.eBook.BusinessLayer.CLS_Book
                        Dim objInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo

                        ' Same steps as the integrator path, but SourceId is used directly as the
                        ' book id, and there is no Save-visibility condition.
                        objInfo = objBook.GetBook(SourceId)

                        If Not objInfo Is Nothing AndAlso objInfo.Id > 0 Then
                            'Sirve para llenar la combo y el resto de controles de la ayuda de la info.
                            Dim Filtro As String
                            ' Same "1 > 2" rule as above: with no document, no row is requested
                            ' and no replacement is done.
                            Filtro = IIf(DocumentId > 0, String.Format("NUM_DOC = {0}", DocumentId), "1 > 2")
                            Dim objBooks As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(SourceId, Filtro)

                            If Not objBooks Is Nothing AndAlso objBooks.HeaderTable.Columns.Count > 0 Then

                                VariablesRepositoryItemComboBox.Items.Add("")

                                For Each column As DataColumn In objBooks.HeaderTable.Columns
                                    VariablesRepositoryItemComboBox.Items.Add(String.Format("@{0}", column.ColumnName))
                                    If objBooks.HeaderTable.Rows.Count > 0 Then

                                        ' Replaces "@Column" with the value from row 0 in body,
                                        ' subject and recipients, exactly as on the integrator
                                        ' path.
                                        BodyHtmlEditor.BodyInnerHTML = BodyHtmlEditor.BodyInnerHTML.Replace(String.Format("@{0}", column.ColumnName), objBooks.HeaderTable.Rows.Item(0).Item(column.ColumnName).ToString())
                                        SubjectTextEdit.Text = SubjectTextEdit.Text.Replace(String.Format("@{0}", column.ColumnName), objBooks.HeaderTable.Rows.Item(0).Item(column.ColumnName).ToString())
                                        DestinosTextEdit.Text = DestinosTextEdit.Text.Replace(String.Format("@{0}", column.ColumnName), objBooks.HeaderTable.Rows.Item(0).Item(column.ColumnName).ToString())

                                    End If
                                Next

                            End If

                            'Requerimiento 08/07/2021
                            'Las direcciones de correos de los destinatarios se tomarán de las variables del contrato(a la plantilla tiene que  enviarsele el parámetro de la búsqueda: NunContrato

                            Dim objPlantilla As New CoreFoundation.eBook.BusinessLayer.CLS_Template
                            objPlantilla.Id = objInfo.TemplateId

                            Dim Campos As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection

                            Campos = objPlantilla.Fields.GetEmailFields
                            'REQUERIMIENTO
                            'en estos casos podriamos enviar programticamente un valor de la combo y que no se pongan las comillas.

                            Dim PreviousValue As String = ComboBoxEdit1.Text
                            ' Email fields of the book's template become recipient options, and
                            ' the combo text is restored afterwards.
                            For Each item As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields In Campos
                                ComboBoxEdit1.Properties.Items.Add(String.Format("@{0}", item.FieldName))
                            Next

                            ComboBoxEdit1.Text = PreviousValue

                        End If


                    Else
                        ' With neither id set there are no variables to choose from, so only the
                        ' plain recipients box is shown.
                        ComboBoxEdit1.Visible = False
                        DestinoLabelControl.Visible = True
                        DestinosTextEdit.Visible = True
                        VariablesBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    End If


                    ' Runs after either path, so attachments and report relations load even when
                    ' no book was found.
                    If Me.m_IdMailTemplate > 0 Then

                        'CARGAR LOS ARCHIVOS ADJUNTOS A LA PLANTILLA
                        '-----------------------------------------
                        Dim objAttach As New CoreFoundation.eBook.BusinessLayer.CLS_FileAttach With {.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString}
                        ' Stored attachments are matched by template id plus the fixed
                        ' "MailAttach" section key; True is passed through to FindBy as given.
                        Dim objResult As List(Of CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo) = objAttach.FindBy(New CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo With {.IdSec = Me.m_IdMailTemplate,
                                                                                                                                                                                    .ProgramSec = "MailAttach"}, True)
                        If Not objResult Is Nothing AndAlso objResult.Count > 0 Then

                            For Each item As CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo In objResult


                                'Carga el archivo de la plantilla en la carpeta MailFilesTMP de la aplicación y lo adjunta


                                Dim FilesFolderPath As String = IO.Path.Combine(Application.StartupPath, "MailFilesTMP")
                                ' Files go into a MailFilesTMP folder under the application's
                                ' startup path; the Send handler writes exported report PDFs to
                                ' the same folder.
                                Dim DestinationFilePath As String = IO.Path.Combine(FilesFolderPath, item.FileName)

                                If Not IO.Directory.Exists(FilesFolderPath) Then
                                    IO.Directory.CreateDirectory(FilesFolderPath)
                                End If

                                ' An existing file with the same name is deleted first, so the
                                ' bytes on disk are those just read. Two attachments with the same
                                ' FileName end up as one file, written by the later one.
                                If IO.File.Exists(DestinationFilePath) Then
                                    IO.File.Delete(DestinationFilePath)
                                End If

                                ' The file is written to disk before its path is given to the
                                ' attachment control, which receives only the path.
                                PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(DestinationFilePath, item.FileData)
                                Me.CtL_MailFilesAttached1.AddFiles(DestinationFilePath)

                            Next

                        End If


                        'Relation
                        Dim rel As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("MailReportRelationBAL", String.Format("MailTemplateId = {0}", Me.m_IdMailTemplate))

                        ' Report links are read from the relation table filtered by
                        ' MailTemplateId; each row must have a ReportId that CInt can convert, or
                        ' the Catch below shows the error.
                        If rel IsNot Nothing Then

                            For Each Row As DataRow In rel.HeaderTable.Rows
                                Me.CtL_MailFilesAttached1.AddReport(CInt(Row("ReportId")))
                            Next

                        End If

                        ' Set after the files and reports are added, so the control knows which
                        ' template they belong to.
                        Me.CtL_MailFilesAttached1.MailTemplateId = Me.m_IdMailTemplate

                    End If


                Catch ex As Exception
                    ' Any failure while loading is shown to the user and the form stays open with
                    ' whatever was filled so far.
                    MessageBox.Show(String.Format("xFrmMailTemplate_Load: {0}", ex.Message))
                Finally

                    SetProgramMessage("")
                    ' Events are enabled again before the automatic send below; otherwise the Send
                    ' handler would see bEnableEvents as False and do nothing.
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default

                    ' PerformClick raises ItemClick, so the send goes through the same validation
                    ' and closing steps as a manual click.
                    If SendMail Then
                        SendBarButtonItem.PerformClick()
                    End If

                End Try


            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the form, saves one message per recipient, exports the attached Crystal reports to
    ''' PDF, then closes with OK so the caller can read FilesPath and send the mail.
    ''' </summary>
    Private Sub SendBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SendBarButtonItem.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try

                ' When validation fails, a message has already been shown and the form stays open.
                If ActualDataisValid() Then
                    ' DoEvents lets the form repaint, for example the wait cursor, before the
                    ' longer database work starts.
                    Application.DoEvents()

                    Dim Index As Integer = 0
                    Dim objMsg As New CoreFoundation.ABCP.BusinessLayer.CLS_Message
                    Dim objMsgInfo As CoreFoundation.ABCP.EntityObjects.CLS_MessageInfo

                    ' The new instance is replaced at once by the user looked up by name below;
                    ' that user's ID becomes the DestinationId of every message.
                    Dim objUser As New PROCNASA.Classes.CLS_USUARIO

                    'Envia un mesaje para la persona loguiada o  para el soporte lorvavex
                    objUser = PROCNASA.Classes.CLS_USUARIO.GetUserByName_("USUARIO LORVAVEX")

                    Me.bEnableEvents = False
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    SetProgramMessage("Guardando la configuracion realizada")
                    Dim Direcciones As String() = DestinosTextEdit.Text.Trim.Split(";")
                    For Index = 0 To Direcciones.Length - 1
                        ' Only non-empty parts create a message, so blank or extra separators add
                        ' no records.
                        If Not String.IsNullOrEmpty(Direcciones(Index).ToString().Trim()) Then
                            objMsgInfo = New CoreFoundation.ABCP.EntityObjects.CLS_MessageInfo()

                            With objMsgInfo
                                .SenderName = PROCNASA.GLOBAL.gUsuario.Nombre
                                .SenderId = PROCNASA.GLOBAL.gUsuario.ID
                                .DestinationId = objUser.ID
                                ' Each record holds exactly one address, untrimmed, so an address
                                ' written after "; " keeps its leading space.
                                .DestinoMails = Direcciones(Index)

                                .InitialDate = DateTime.Now
                                .Asunto = SubjectTextEdit.Text
                                .HTMLField = BodyHtmlEditor.BodyInnerHTML
                                .MessageType = CoreFoundation.ABCP.EntityObjects.CLS_MessageInfo.eMessageType.mtNONE
                                .NeedReadConfirmation = False
                                ' The record is saved as already sent, with no read confirmation;
                                ' the id returned by Save is not used later.
                                .Status = CoreFoundation.ABCP.EntityObjects.CLS_MessageInfo.eStatus.stSENDED
                            End With
                            Dim MessageId As Integer = objMsg.Save(objMsgInfo)
                        End If
                    Next

                    ' Starts from the control's file list; exported report PDFs are added to this
                    ' list below.
                    m_FilesPath = CtL_MailFilesAttached1.FilesPath
                    If CtL_MailFilesAttached1.ReportAttached IsNot Nothing AndAlso CtL_MailFilesAttached1.ReportAttached.Count > 0 Then

                        Dim objReportBAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL

                        SetProgramMessage("Buscando archivos adjuntos")
                        For Each item As Integer In CtL_MailFilesAttached1.ReportAttached

                            'Buscar y cargar el reporte a disco duro
                            Dim objReport As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo = objReportBAL.GetReport(item)

                            SetProgramMessage("Obteniendo información")

                            If objReport IsNot Nothing AndAlso objReport.Id > 0 Then

                                Dim Report As New CLS_Report

                                ' Only Crystal reports are exported; other report kinds, and ids
                                ' with no report found, are skipped without a message.
                                If objReportBAL.IsCrystalReport(item) Then

                                    SetProgramMessage("Ejecutando reporte " & objReport.Name)

                                    Dim Params As New ArrayList
                                    ' The document number is the only parameter passed to the
                                    ' report.
                                    Params.Add(Me.m_DocumentId)

                                    ' The PDF is written to MailFilesTMP; an empty returned path
                                    ' means nothing is added.
                                    Dim PathFile As String = Report.ExportReportToPDF(objReport.Name, Params, IO.Path.Combine(Application.StartupPath, "MailFilesTMP"))
                                    If Not String.IsNullOrEmpty(PathFile) Then
                                        If Me.m_FilesPath Is Nothing Then
                                            Me.m_FilesPath = New List(Of String)
                                        End If
                                        ' A path already in the list is not added a second time,
                                        ' so sending twice does not attach the same PDF twice.
                                        If Not Me.m_FilesPath.Contains(PathFile) Then
                                            SetProgramMessage("Añadiendo a la lista....")
                                            m_FilesPath.Add(PathFile)
                                        End If
                                    End If
                                Else
                                End If
                            Else
                            End If
                        Next

                    End If

                    ' Setting DialogResult before Close lets a caller using ShowDialog see OK;
                    ' when validation fails this is not reached and the dialog result is left
                    ' unchanged.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("SendBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the focus in the sender field until a valid address is entered.
    ''' </summary>
    Private Sub EmailTextEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EmailTextEdit.Validating
        If Not PROCNASA.BusinessLayer.CLS_Email.IsValidEmailAddress(EmailTextEdit.Text.Trim) Then
            MessageBox.Show("La dirección de correo del remitente no es válida.")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Only validates and hands back the attachment lists; nothing is written to the database here,
    ''' and the caller uses the properties after the OK result.
    ''' </summary>
    Private Sub SaveBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try

                If ActualDataisValid() Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    m_FilesPath = CtL_MailFilesAttached1.FilesPath
                    ' ReportList is filled only on this path; Send leaves it unchanged.
                    m_ReportList = CtL_MailFilesAttached1.ReportAttached
                    Me.Close()
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("SendBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub AdjuntarArchivosBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AdjuntarArchivosBarButtonItem.ItemClick
        ' Opens the attachment control's own add-files step; the files are read later through
        ' FilesPath.
        CtL_MailFilesAttached1.AddFiles()
    End Sub

    Private Sub ReportBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReportBarButtonItem.ItemClick
        ' Adds a report through the control with no id given; the chosen ids are read later
        ' through ReportAttached.
        CtL_MailFilesAttached1.AddReport()
    End Sub

    Private Sub VariablesBarEditItem_EditValueChanged(sender As Object, e As System.EventArgs) Handles VariablesBarEditItem.EditValueChanged
        ' Adds the chosen variable at the end of the body with a space before it; the cursor
        ' position is not used, and subject and recipients are not changed.
        BodyHtmlEditor.BodyInnerHTML = String.Format("{0} {1}", BodyHtmlEditor.BodyInnerHTML, VariablesBarEditItem.EditValue)
    End Sub

    ''' <summary>
    ''' Checks sender address, display name, subject and body in that order, shows the first problem
    ''' found and moves the focus to that field.
    ''' </summary>
    Private Function ActualDataisValid() As Boolean
        Try
            If String.IsNullOrEmpty(EmailTextEdit.Text) Then
                MessageBox.Show("Debe especificar la dirección de correo saliente.")
                EmailTextEdit.Focus()
                Return False
            End If

            ' The trimmed text is checked here, but the untrimmed EmailTextEdit.Text is what
            ' SenderEmailAddress returns.
            If Not PROCNASA.BusinessLayer.CLS_Email.IsValidEmailAddress(EmailTextEdit.Text.Trim) Then
                MessageBox.Show("La dirección de correo del remitente no es válida.")
                EmailTextEdit.Focus()
                Return False
            End If

            If String.IsNullOrEmpty(DisplayNameTextEdit.Text) Then
                MessageBox.Show("Debe especificar el nombre del remitente.")
                DisplayNameTextEdit.Focus()
                Return False
            End If

            If String.IsNullOrEmpty(SubjectTextEdit.Text) Then
                MessageBox.Show("Debe especificar el asunto del correo.")
                SubjectTextEdit.Focus()
                Return False
            End If

            ' Body HTML made only of whitespace counts as empty; the editor gets no focus in this
            ' case.
            If BodyHtmlEditor.BodyInnerHTML Is Nothing OrElse BodyHtmlEditor.BodyInnerHTML.Trim = "" Then
                MessageBox.Show("Debe especificar el cuerpo del correo electrónico.")
                Return False
            End If

            Return True

        Catch ex As Exception
            ' After an exception the function ends with no Return, so it gives the Boolean default
            ' False and the caller does not go on.
            MessageBox.Show(String.Format("xFrmMailTemplate.ActualDataisValid: {0}", ex.Message))
        End Try
    End Function
End Class
End Namespace
