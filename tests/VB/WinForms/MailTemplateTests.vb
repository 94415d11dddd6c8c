Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' The mail templates of 008: their administration (xEBC570011), picker (xEBC580011) and editor and
''' sender (xFrmMailTemplate).
''' </summary>
<Collection("GUI")>
Public Class MailTemplateTests

    ''' <summary>
    ''' The subset whose templates (ProgramSec UserCode) the tests write: the documents of a book with a
    ''' customer's name and mail.
    ''' </summary>
    Private ReadOnly Sec As Integer
    ''' <summary>
    ''' A six-character random suffix keeps this instance's book, subset, report and template names
    ''' apart from those left by earlier runs. Each test gets a fresh instance of the class, so each
    ''' test also gets its own book and subset.
    ''' </summary>
    Private ReadOnly BookKey As String = "PRU_Correo" & Guid.NewGuid().ToString("N").Substring(0, 6)

    ''' <summary>
    ''' The order of steps matters. SignIn sets the global configuration and user that every
    ''' business class below reads. The book structure comes before the subset, which takes
    ''' book.Book.Id as its source. Sec is assigned before any template is written or searched under
    ''' it.
    ''' </summary>
    Public Sub New()
        SignIn()
        Dim result As Boolean
        ' The book gets the columns Nombre, Correo and CorreoCobranza. The editor tests expect the
        ' two mail columns to appear as the recipients @Correo and @CorreoCobranza.
        Dim book As CLS_BookStructure = BookFrameworkTests.LinesBook(BookKey, "Nombre", "Correo", "CorreoCobranza")
        Call New CLS_Book().VerifyBookStruct(book, result)
        ' Sec is the Id that Save returns for the new subset. Every template below uses it as
        ' IdSec with ProgramSec "UserCode", and names built with & Sec stay unique per test.
        Sec = New CLS_SubSet().Save(New CLS_SubsetInfo With {.Code = "SubSet-" & BookKey, .Title = BookKey, .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book, .SourceId = book.Book.Id})
        Templates()
        Dim estuder As String = [GLOBAL].CONFIG.EstuderConnectionString
        SqlHelper.ExecuteNonQuery("DELETE FROM dbClientConfiguration", estuder)
        SqlHelper.ExecuteNonQuery("INSERT INTO dbClientConfiguration (ClientName, SmtpServer, SmtpPort, SmtpSSL) VALUES ('Pruebas', '127.0.0.1', " & Environment.GetEnvironmentVariable("SMTP_PORT") & ", 0)", estuder)
    End Sub

    Private Function NewTemplate(ByVal name As String, Optional ByVal recipients As String = "@Correo") As Integer
        Return New CLS_EmailTemplate().Save(New CLS_EmailTemplateInfo With {.Name = name, .ProgramSec = "UserCode", .IdSec = Sec, .EmailSender = "ventas@lorvavex.example",
                                                                          .DisplayName = "Ventas", .Subject = "Asunto " & name, .Body = "<p>Cuerpo</p>",
                                                                          .Destinatarios = New List(Of String) From {recipients}})
    End Function

    ''' <summary>
    ''' Reads the database instead of a grid. The filter info carries only ProgramSec and IdSec, so
    ''' a template saved under another program with the same Sec is not returned.
    ''' </summary>
    Private Function Templates() As List(Of CLS_EmailTemplateInfo)
        Return New CLS_EmailTemplate().FindBy(New CLS_EmailTemplateInfo With {.ProgramSec = "UserCode", .IdSec = Sec})
    End Function

    ''' <summary>
    ''' ProgramSec and IdSec are set before Show because the screen lists its templates for them.
    ''' DoEvents processes the queued messages so the grid is settled before callers read RowCount.
    ''' </summary>
    Private Function OpenAdmin() As xEBC570011
        Dim admin As New xEBC570011 With {.ProgramSec = "UserCode", .IdSec = Sec}
        admin.Show()
        Application.DoEvents()
        Return admin
    End Function

    ''' <summary>
    ''' Editar on the administration's focused template: edit fills the editor, which is then saved;
    ''' the messages said.
    ''' </summary>
    Private Shared Function EditFocused(ByVal admin As xEBC570011, ByVal edit As Action(Of xFrmMailTemplate)) As List(Of String)
        ' Editar opens the editor as a modal window, so WithDialogs hands it to the lambda. The
        ' edit runs before Save, so its changes are what gets saved.
        Return WithDialogs(Sub() Member(Of BarItem)(admin, "EditBarButtonItem").PerformClick(),
            Sub(dialog)
                If TypeOf dialog Is xFrmMailTemplate Then
                    edit(CType(dialog, xFrmMailTemplate))
                    Member(Of BarItem)(dialog, "SaveBarButtonItem").PerformClick()
                Else
                    ' Any other window, such as the success message box that Save raises, is
                    ' closed. WithDialogs has already recorded its text by then.
                    dialog.Close()
                End If
            End Sub)
    End Function

    ''' <summary>
    ''' A report with its Crystal file, listing the customers' names.
    ''' </summary>
    Private Shared Function NewReport(Optional ByVal sql As String = "SELECT 'Cliente uno' AS Nombre") As Integer
        ' A random name avoids collisions with reports and .rpt files left by earlier runs.
        Dim name As String = "Clientes " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim id As Integer = New CLS_ReportBAL().Save(New CLS_ReportInfo With {.Name = name, .SQLStatement = sql}, Nothing)
        ' The file is tied to the report through ProgramSec "dbCONF_REPORTES" and IdSec = report
        ' Id. Its FileData holds one byte, and the tests only need a file to be attached to the
        ' report.
        Call New CLS_FileAttach().Save(New CLS_FileAttachInfo With {.ProgramSec = "dbCONF_REPORTES", .IdSec = id, .FileName = name & ".rpt", .FileData = {1}, .AttachDate = Today, .ContentType = "RPT"})
        Return id
    End Function

    ''' <summary>
    ''' Administration: lists its program's templates (not others'), and Crear Nueva saves the one written
    ''' in the editor under the name given, with its recipients, attached file and report.
    ''' </summary>
    <Fact>
    Public Sub AdminListsItsTemplatesAndSavesANewOneWithItsAttachments()
        ' One template of this program exists beforehand, so the grid goes from 1 row to 2 after
        ' Crear Nueva.
        NewTemplate("Existente " & Sec)
        ' This template has the same IdSec but ProgramSec "Sigue". The grid's count of 1 shows
        ' that the screen filters by program as well as by subset.
        Call New CLS_EmailTemplate().Save(New CLS_EmailTemplateInfo With {.Name = "Ajena " & Sec, .ProgramSec = "Sigue", .IdSec = Sec})
        ' The attachment's content is later compared with the stored FileData, decoded as UTF-8.
        Dim attachment As String = Path.Combine(Path.GetTempPath(), "condiciones" & Sec & ".txt")
        File.WriteAllText(attachment, "Condiciones de venta")
        Dim report As Integer = NewReport()

        Using admin As xEBC570011 = OpenAdmin()
            Dim grid As GridView = Member(Of GridView)(admin, "TemplateGridView")
            Assert.Equal(1, grid.RowCount)
            ' Crear Nueva opens the editor, and the editor's Save opens xSaveAs on top of it.
            ' Because WithDialogs answers after each tick, the name dialog is seen by a later tick
            ' and reaches the ElseIf branch.
            Dim messages As List(Of String) = WithDialogs(Sub() Member(Of BarItem)(admin, "AddBarButtonItem").PerformClick(),
                Sub(dialog)
                    If TypeOf dialog Is xFrmMailTemplate Then
                        Dim editor As xFrmMailTemplate = CType(dialog, xFrmMailTemplate)
                        ' A new template takes its sender from the user that SignIn set.
                        Assert.Equal("prueba@lorvavex.example", editor.SenderEmailAddress)
                        editor.Subject = "Su pedido"
                        editor.EmailBody = "<p>Gracias por su pedido</p>"
                        Member(Of DevExpress.XtraEditors.CheckedComboBoxEdit)(editor, "ComboBoxEdit1").Text = "@Correo"
                        Member(Of CTL_MailFilesAttached)(editor, "CtL_MailFilesAttached1").AddFiles(attachment)
                        Member(Of CTL_MailFilesAttached)(editor, "CtL_MailFilesAttached1").AddReport(report)
                        ' Saving asks for a name through xSaveAs, which the next branch fills and
                        ' accepts.
                        Member(Of BarItem)(editor, "SaveBarButtonItem").PerformClick()
                    ElseIf TypeOf dialog Is Common.Forms.xSaveAs Then
                        CType(dialog, Common.Forms.xSaveAs).NameTextEdit.Text = "Pedido " & Sec
                        CType(dialog, Common.Forms.xSaveAs).AceptarButton.PerformClick()
                    Else
                        dialog.Close()
                    End If
                End Sub)
            ' Only windows of type MessageBoxForm add text, so the editor and xSaveAs contribute
            ' nothing and the success box is the only entry.
            Assert.Equal({"Plantilla de correo grabada correctamente."}, messages)
            Assert.Equal(2, grid.RowCount)
        End Using

        ' The saved values are checked in the database. DisplayName comes from the signed-in
        ' user's Nombre, not from an editor field.
        Dim saved As CLS_EmailTemplateInfo = Templates().Single(Function(t) t.Name = "Pedido " & Sec)
        Assert.Equal("Su pedido", saved.Subject)
        Assert.Equal({"@Correo"}, saved.Destinatarios)
        Assert.Equal("Usuario de prueba", saved.DisplayName)
        ' Attachments are stored under ProgramSec "MailAttach" with IdSec = template Id.
        Dim files As List(Of CLS_FileAttachInfo) = New CLS_FileAttach().FindBy(New CLS_FileAttachInfo With {.ProgramSec = "MailAttach", .IdSec = saved.Id}, True)
        Assert.Equal("Condiciones de venta", Text.Encoding.UTF8.GetString(files.Single().FileData))
        ' The report link is kept in the MailReportRelationBAL book, in a row keyed by
        ' MailTemplateId.
        Assert.Equal(report, CInt(New CLS_BookDataset("MailReportRelationBAL", "MailTemplateId = " & saved.Id).HeaderTable.Rows(0)("ReportId")))
    End Sub

    ''' <summary>
    ''' A new template needs the client's SMTP server.
    ''' </summary>
    <Fact>
    Public Sub NewTemplateNeedsAnSmtpServer()
        ' Blanks the server in the single configuration row that the constructor wrote.
        SqlHelper.ExecuteNonQuery("UPDATE dbClientConfiguration SET SmtpServer = ''", [GLOBAL].CONFIG.EstuderConnectionString)
        Using admin As xEBC570011 = OpenAdmin()
            ' The refusal arrives as a message box, and closing it is the only answer needed.
            Dim messages As List(Of String) = WithDialogs(Sub() Member(Of BarItem)(admin, "AddBarButtonItem").PerformClick(), Sub(dialog) dialog.Close())
            Assert.Equal({"No puede utilizar esta opción antes de que configure un servidor SMTP en la opción F5 del Estuder."}, messages)
        End Using
    End Sub

    ''' <summary>
    ''' Editar opens the focused template in the editor, with its recipients and its stored attachment
    ''' written back to a file, and saves what is changed there; Eliminar deletes it after the question.
    ''' </summary>
    <Fact>
    Public Sub AdminEditsAndDeletesTheFocusedTemplate()
        Dim id As Integer = NewTemplate("Editable " & Sec)
        ' This stored attachment is what the editor is expected to write back to a file when it
        ' opens.
        Call New CLS_FileAttach().Save(New CLS_FileAttachInfo With {.ProgramSec = "MailAttach", .IdSec = id, .FileName = "lista" & Sec & ".txt", .FileData = Text.Encoding.UTF8.GetBytes("precios"), .AttachDate = Today, .ContentType = "TXT"})
        Using admin As xEBC570011 = OpenAdmin()
            Dim attached As List(Of String) = Nothing
            Dim recipients As String = Nothing
            ' The values are captured inside the handler because the editor is closed once Save
            ' has run.
            Dim messages As List(Of String) = EditFocused(admin, Sub(editor)
                                                                     attached = Member(Of CTL_MailFilesAttached)(editor, "CtL_MailFilesAttached1").FilesPath
                                                                     recipients = Member(Of DevExpress.XtraEditors.CheckedComboBoxEdit)(editor, "ComboBoxEdit1").Text
                                                                     editor.Subject = "Asunto cambiado"
                                                                 End Sub)
            Assert.Equal({"Plantilla de correo grabada correctamente."}, messages)
            Assert.Equal("precios", File.ReadAllText(attached.Single()))
            Assert.Equal("@Correo", recipients)
            Assert.Equal("Asunto cambiado", Templates().Single(Function(t) t.Id = id).Subject)
            Assert.Equal({"@Correo"}, Templates().Single(Function(t) t.Id = id).Destinatarios)

            ' Yes answers the deletion question. After the deletion both the database and the grid
            ' must be empty.
            WithDialogs(Sub() Member(Of BarItem)(admin, "DeleteBarButtonItem").PerformClick(), Sub(dialog) dialog.DialogResult = DialogResult.Yes)
            Assert.Empty(Templates())
            Assert.Equal(0, Member(Of GridView)(admin, "TemplateGridView").RowCount)
        End Using
    End Sub

    ''' <summary>
    ''' Eliminar whose deletion fails (another table refers to the template) says why and keeps the
    ''' template, which Eliminar deletes once nothing refers to it.
    ''' </summary>
    <Fact>
    Public Sub AdminDeleteThatFailsCanBeDoneAgain()
        Dim id As Integer = NewTemplate("Borrable " & Sec)
        Dim cs As String = [GLOBAL].CONFIG.SystemConnectionString
        Dim referrer As String = "PruebaPlantilla" & Sec
        ' A table in the system database with a foreign key to iEmailTemplates.CVE_ENC. The next
        ' line copies in the CVE_ENC of the template whose NUM_DOC is id, so deleting that
        ' template breaks the constraint.
        SqlHelper.ExecuteNonQuery(String.Format("CREATE TABLE {0} (Plantilla int, FOREIGN KEY (Plantilla) REFERENCES iEmailTemplates (CVE_ENC))", referrer), cs)
        SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} SELECT CVE_ENC FROM iEmailTemplates WHERE NUM_DOC = {1}", referrer, id), cs)
        Using admin As xEBC570011 = OpenAdmin()
            Dim delete As BarItem = Member(Of BarItem)(admin, "DeleteBarButtonItem")
            ' The two texts are the question and the failure report. Setting DialogResult also
            ' closes the failure box.
            Assert.Equal(2, WithDialogs(AddressOf delete.PerformClick, Sub(dialog) dialog.DialogResult = DialogResult.Yes).Count)
            Assert.Single(Templates())
            ' Once the referring table is dropped, the same button on the same screen must be able
            ' to delete the template.
            SqlHelper.ExecuteNonQuery("DROP TABLE " & referrer, cs)
            WithDialogs(AddressOf delete.PerformClick, Sub(dialog) dialog.DialogResult = DialogResult.Yes)
            Assert.Empty(Templates())
        End Using
    End Sub

    ''' <summary>
    ''' Editar ticks the template's recipients (two ticked in the editor are stored as one line) when
    ''' their list opens: opening and closing it unchanged and saving keeps both.
    ''' </summary>
    <Fact>
    Public Sub AdminEditKeepsTheRecipientsThroughTheirList()
        Dim id As Integer = NewTemplate("Dos destinatarios " & Sec, "@Correo, @CorreoCobranza")
        Using admin As xEBC570011 = OpenAdmin()
            Dim messages As List(Of String) = EditFocused(admin, Sub(editor)
                                                                     Dim recipients As DevExpress.XtraEditors.CheckedComboBoxEdit = Member(Of DevExpress.XtraEditors.CheckedComboBoxEdit)(editor, "ComboBoxEdit1")
                                                                     ' The combo's only Button child opens its list, and
                                                                     ' opening it ticks the stored recipients. Closing
                                                                     ' the private dropDown without changes must leave
                                                                     ' the text as one line.
                                                                     recipients.Controls.OfType(Of Button)().Single().PerformClick()
                                                                     Member(Of ToolStripDropDown)(recipients, "dropDown").Close()
                                                                 End Sub)
            Assert.Equal({"Plantilla de correo grabada correctamente."}, messages)
        End Using
        ' The template is read after the screen is disposed. Both names must still be a single
        ' element.
        Assert.Equal({"@Correo, @CorreoCobranza"}, Templates().Single(Function(t) t.Id = id).Destinatarios)
    End Sub

    ''' <summary>
    ''' Exportar a Excel writes the listed templates to a workbook; Vista Previa shows them.
    ''' </summary>
    <Fact>
    Public Sub AdminExportsPreviewsAndSearchesItsList()
        NewTemplate("Exportable " & Sec)
        ' One second of margin allows for file time granularity. The workbook is then found as the
        ' only TemplateGridControl_*.xlsx written since this moment.
        Dim before As DateTime = Now.AddSeconds(-1)
        Using admin As xEBC570011 = OpenAdmin()
            ' Any window that the export opens is closed.
            WithDialogs(Sub() Member(Of BarItem)(admin, "ExportBarButtonItem").PerformClick(), Sub(dialog) dialog.Close())
            Dim preview As String = Nothing
            WithDialogs(Sub() Member(Of BarItem)(admin, "VistaPreviaBarButtonItem").PerformClick(),
                        Sub(dialog)
                            ' The preview's first control carries the listed text.
                            preview = dialog.Controls(0).Text
                            dialog.Close()
                        End Sub)
            Assert.Contains("Exportable " & Sec, preview)
        End Using
        ' Single fails if no workbook or more than one workbook was written since before.
        Dim workbook As String = Directory.GetFiles(Path.GetTempPath(), "TemplateGridControl_*.xlsx").Where(Function(f) File.GetLastWriteTime(f) >= before).Single()
        ' Any cell of any row of the first sheet may hold the template's name.
        Assert.Contains(BusinessLayer.CLS_Excel.GetExcelData(workbook).Tables(0).Rows.Cast(Of DataRow)(), Function(r) r.ItemArray.Contains("Exportable " & Sec))
    End Sub

    ''' <summary>
    ''' The editor on a document of its source book puts the document's values in place of the @fields
    ''' of subject and body, lists the book's columns as variables (one chosen is added to the body) and
    ''' its mail fields as recipients.
    ''' </summary>
    <Fact>
    Public Sub EditorFillsTheDocumentsValuesAndAddsVariables()
        ' The document fills two of the book's three columns. Its Id lets the editor look up the
        ' values.
        Dim docId As Integer = Functions.InsertinBook(BookKey, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Ana"), New CLS_FieldValues("Correo", "ana@cliente.example")}, Nothing)
        ' SourceId and DocumentId are set before Show so that the @fields are replaced when the
        ' editor loads.
        Using editor As New xFrmMailTemplate With {.SourceId = New CLS_Book().GetId(BookKey), .DocumentId = docId, .Subject = "Pedido de @Nombre", .EmailBody = "Hola @Nombre"}
            editor.Show()
            Application.DoEvents()
            Assert.Equal("Pedido de Ana", editor.Subject)
            Assert.Equal("Hola Ana", editor.EmailBody)
            Assert.Contains("@Nombre", Member(Of DevExpress.XtraEditors.Repository.RepositoryItemComboBox)(editor, "VariablesRepositoryItemComboBox").Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            ' Only the book's mail columns are offered as recipients, in this order.
            Assert.Equal({"@Correo", "@CorreoCobranza"}, Member(Of DevExpress.XtraEditors.CheckedComboBoxEdit)(editor, "ComboBoxEdit1").Properties.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem)().Select(Function(i) i.Value.ToString()).ToArray())
            ' Choosing a variable appends it to the body after a space, so "Hola Ana" becomes
            ' "Hola Ana @Clave".
            Member(Of BarEditItem)(editor, "VariablesBarEditItem").EditValue = "@Clave"
            Assert.Equal("Hola Ana @Clave", editor.EmailBody)
        End Using
    End Sub

    ''' <summary>
    ''' Enviar leaves one message for the support user per address written, and hands back the attached
    ''' files with the attached Crystal report exported to PDF; a sender that is no address stops it.
    ''' </summary>
    <Fact>
    Public Sub EditorSendLeavesAMessagePerAddressAndExportsItsReport()
        Dim report As Integer = NewReport()
        Dim estuder As String = [GLOBAL].CONFIG.EstuderConnectionString
        Dim subject As String = "Aviso " & Sec
        ' The sender is not a valid address, so the first Enviar is refused.
        Using editor As New xFrmMailTemplate With {.DisplaySaveButton = False, .SenderEmailAddress = "no es correo", .DisplayName = "Ventas", .Subject = subject, .EmailBody = "<p>Aviso</p>"}
            editor.Show()
            Application.DoEvents()
            ' Two addresses separated by ";" should produce two messages.
            Member(Of DevExpress.XtraEditors.TextEdit)(editor, "DestinosTextEdit").Text = "uno@cliente.example;dos@cliente.example"
            Dim attached As CTL_MailFilesAttached = Member(Of CTL_MailFilesAttached)(editor, "CtL_MailFilesAttached1")
            attached.AddReport(report)
            Dim send As BarItem = Member(Of BarItem)(editor, "SendBarButtonItem")
            Assert.Equal({"La dirección de correo del remitente no es válida."}, WithDialogs(AddressOf send.PerformClick, Sub(dialog) dialog.Close()))
            ' The refusal must leave no message with this subject.
            Assert.Equal(0, CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM dbABCPMensajes WHERE Asunto = '{0}'", subject), estuder)))

            editor.SenderEmailAddress = "ventas@lorvavex.example"
            ' With a valid sender no message box opens at all.
            Assert.Empty(WithDialogs(AddressOf send.PerformClick, Sub(dialog) dialog.Close()))
            ' ORDER BY Id returns the messages in the order they were written, which matches the
            ' order of the addresses.
            Dim messages As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT DestinoMails, DestinationId FROM dbABCPMensajes WHERE Asunto = '{0}' ORDER BY Id", subject), estuder)
            Assert.Equal({"uno@cliente.example", "dos@cliente.example"}, messages.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("DestinoMails"))).ToArray())
            ' Every message is addressed to the user found by name through GetUserByName_.
            Assert.Equal(Classes.CLS_USUARIO.GetUserByName_("USUARIO LORVAVEX").ID, CInt(messages.Rows(0)("DestinationId")))
            ' After sending, the editor's files hold only the report exported to PDF.
            Dim pdf As String = editor.FilesPath.Single()
            Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        End Using
    End Sub

    ''' <summary>
    ''' Enviar whose report cannot be exported says why and leaves the editor open, so that the caller
    ''' (CLS_Email) sends nothing without it.
    ''' </summary>
    <Fact>
    Public Sub EditorSendThatFailsIsNotSent()
        ' The report's SQL names a table that does not exist, so exporting it fails.
        Dim report As Integer = NewReport("SELECT Nombre FROM TablaQueNoExiste")
        ' sent starts non-null, so the Null assertion shows that ShowAndEditEmailTemplateConfig
        ' returned Nothing.
        Dim sent As CLS_EmailTemplateInfo = New CLS_EmailTemplateInfo
        Dim messages As List(Of String) = WithDialogs(
            Sub() sent = Common.Classes.CLS_Email.ShowAndEditEmailTemplateConfig(New CLS_EmailTemplateInfo With {.EmailSender = "ventas@lorvavex.example", .DisplayName = "Ventas", .Subject = "Roto " & Sec, .Body = "<p>Aviso</p>"}, 0, New List(Of String) From {"uno@cliente.example"}, 0),
            Sub(dialog)
                If TypeOf dialog Is xFrmMailTemplate Then
                    Member(Of CTL_MailFilesAttached)(dialog, "CtL_MailFilesAttached1").AddReport(report)
                    Member(Of BarItem)(dialog, "SendBarButtonItem").PerformClick()
                End If
                ' Every window is closed after it is answered, including the editor that the
                ' failure leaves open, so that the call returns.
                dialog.Close()
            End Sub)
        ' The only message box text starts with the name of the send handler.
        Assert.StartsWith("SendBarLargeButtonItem_ItemClick: ", messages.Single())
        Assert.Null(sent)
    End Sub

    ''' <summary>
    ''' The picker returns at once the only template of its program; with several, Seleccionar returns
    ''' the focused one.
    ''' </summary>
    <Fact>
    Public Sub PickerReturnsTheOnlyTemplateOrTheSelectedOne()
        NewTemplate("Unica " & Sec)
        Using picker As New xEBC580011 With {.ProgramSec = "UserCode", .IdSec = Sec}
            ' With a single template the picker closes itself with OK, without any input.
            Assert.Equal(DialogResult.OK, picker.ShowDialog())
            Assert.Equal("Unica " & Sec, picker.EmailTemplate.Name)
        End Using

        NewTemplate("Segunda " & Sec)
        Using picker As New xEBC580011 With {.ProgramSec = "UserCode", .IdSec = Sec}
            Dim result As DialogResult
            ' The timer ticks inside ShowDialog's message loop. It is stopped first so that it
            ' acts only once.
            Using timer As New Timer With {.Interval = 100}
                AddHandler timer.Tick,
                    Sub()
                        timer.Stop()
                        Dim grid As GridView = Member(Of GridView)(picker, "TemplateGridView")
                        ' The row is found by name because the row order is not assumed. Single
                        ' fails if the name is missing or appears twice.
                        grid.FocusedRowHandle = Enumerable.Range(0, grid.RowCount).Single(Function(i) CStr(grid.GetRowCellValue(i, "Name")) = "Segunda " & Sec)
                        Member(Of BarItem)(picker, "selectBarButtonItem").PerformClick()
                    End Sub
                timer.Start()
                ' ShowDialog blocks until Seleccionar closes the picker.
                result = picker.ShowDialog()
            End Using
            Assert.Equal(DialogResult.OK, result)
            Assert.Equal("Segunda " & Sec, picker.EmailTemplate.Name)
        End Using
    End Sub

End Class
