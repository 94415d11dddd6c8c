Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' The subset viewer (008 xEBC560012_old, which 007's Pagos and Retenciones buttons open)
''' on a book of customers with a mail address and a validation mark.
''' </summary>
<Collection("GUI")>
Public Class SubsetViewerTests
    Implements IDisposable

    Private ReadOnly Key As String = "PRU_Cli" & Guid.NewGuid().ToString("N").Substring(0, 6)
    Private ReadOnly BookId As Integer
    Private Main As xFEM100011
    Private Viewer As xEBC560012_old

    Public Sub New()
        SignIn()
        Dim template As New CLS_Template With {.Description = Key}
        For Each field As String() In {({"Clave", "TEXTO"}), ({"Email", "TEXTO"}), ({"Validado", "LOGICO"})}
            template.Fields.Add(New CLS_Template_Fields With {.FieldName = field(0), .Description = field(0), .FieldType = field(1), .Length = 100, .SectionType = "E"c})
        Next
        Dim book As New CLS_BookStructure("PRUEBAS", New CLS_BookInfo With {.Name = Key, .Description = Key, .HeaderTableName = Key & "ENC", .DetailTableName = Key & "DET"}, Key, template)
        Dim result As Boolean
        Call New CLS_Book().VerifyBookStruct(book, result)
        BookId = book.Book.Id
        For Each clave As String In {"uno", "dos", "tres"}
            Functions.InsertinBook(Key, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", clave), New CLS_FieldValues("Email", clave & "@cliente.example"),
                                                                            New CLS_FieldValues("Validado", clave <> "tres")}, Nothing)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Viewer IsNot Nothing AndAlso Not Viewer.IsDisposed Then
            WithDialogs(AddressOf Viewer.Close, Sub(dialog) dialog.DialogResult = DialogResult.Yes)
            Viewer.Dispose()
        End If
        If Main IsNot Nothing Then Main.Close() : Main.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the customers' subset as the program does: stored as "RecepcionPagoSubset", it is shown by
    ''' 007's ribbon button Pagos emitidos (MOD_General.ShowPagos). A viewer on a signature cycle is
    ''' made with the cycle given by setUp, as a caller that signs must do (no caller in the first
    ''' commit sets TipoFirma or CicloFirmasInfo).
    ''' </summary>
    Private Function Open(ByVal subset As CLS_SubsetInfo, Optional ByVal setUp As Action(Of xEBC560012_old) = Nothing) As GridView
        subset.Title = "Clientes"
        subset.SourceType = CLS_SubsetInfo.eSubSetSourceType.Book
        subset.SourceId = BookId
        If setUp Is Nothing Then
            Dim stored As CLS_SubsetInfo = New CLS_SubSet().GetSubSetConfiguration("RecepcionPagoSubset")
            subset.Code = "RecepcionPagoSubset"
            subset.Id = If(stored Is Nothing, 0, stored.Id)
            Call New CLS_SubSet().Save(subset)
            Main = New xFEM100011
            ' Load returns at once while bEnableEvents is False (it signs in and checks the licence).
            GetType(xFEM100011).GetField("bEnableEvents", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, False)
            Main.Show()
            Member(Of BarItem)(Main, "PagosEmitidasFormButton").PerformClick()
            Viewer = Application.OpenForms.OfType(Of xEBC560012_old)().Last()
        Else
            subset.Code = "SubSet-" & Key
            Viewer = New xEBC560012_old(New CLS_SubSet().GetSubSetConfiguration(New CLS_SubSet().Save(subset))) With {.AllowEditLayout = False}
            setUp(Viewer)
            Viewer.Show()
        End If
        Application.DoEvents()
        Return Member(Of GridView)(Viewer, "SubSetGridView")
    End Function

    Private Function Click(ByVal item As String, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Return WithDialogs(Sub() Member(Of BarItem)(Viewer, item).PerformClick(), If(answer, Sub(dialog) dialog.Close()))
    End Function

    Private Function Claves(ByVal view As GridView) As String()
        Return Enumerable.Range(0, view.RowCount).Select(Function(h) CStr(view.GetRowCellValue(h, "Clave"))).ToArray()
    End Function

    Private Shared Function Cell(ByVal view As GridView, ByVal clave As String, ByVal column As String) As Object
        Return view.GetRowCellValue(Enumerable.Range(0, view.RowCount).Single(Function(h) CStr(view.GetRowCellValue(h, "Clave")) = clave), column)
    End Function

    Private Shared Sub Focus(ByVal view As GridView, ByVal clave As String)
        view.FocusedRowHandle = Enumerable.Range(0, view.RowCount).Single(Function(h) CStr(view.GetRowCellValue(h, "Clave")) = clave)
    End Sub

    ''' <summary>
    ''' Checks the rows of those customers with the viewer's check marks.
    ''' </summary>
    Private Sub Check(ByVal view As GridView, ByVal ParamArray claves() As String)
        Member(Of Common.GridCheckMarksSelection)(Viewer, "TempGridCheckMarksSelection").ClearSelection()
        For h As Integer = 0 To view.RowCount - 1
            If claves.Contains(CStr(view.GetRowCellValue(h, "Clave"))) Then view.SetRowCellValue(h, view.Columns("CheckMarkSelection"), True)
        Next
    End Sub

    Private Function Stored(ByVal clave As String) As DataRow
        Dim rows As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0}ENC WHERE NUM_DOC > 0 AND Clave = '{1}'", Key, clave), [GLOBAL].CONFIG.SystemConnectionString)
        Return If(rows.Rows.Count = 0, Nothing, rows.Rows(0))
    End Function

    ''' <summary>
    ''' A signature cycle of that type on the customers' book, with batch signing and follow-ups; each
    ''' group is {key, order, signer's initials}.
    ''' </summary>
    Private Function NewCycle(ByVal tipo As CLS_CicloDeFirmasInfo.eTipoDeCiclo, ByVal groups As Object()(), Optional ByVal terminal As Integer = 0) As CLS_CicloDeFirmasInfo
        Call New CLS_CicloDeFirmasBAL().GetEntityObject(0)
        Call New CLS_GruposFirmantesBAL().GetEntityObject(0)
        Dim id As Integer = Functions.InsertinBook("iCiclosDeFirmas", New List(Of CLS_FieldValues) From {New CLS_FieldValues("BookId", BookId), New CLS_FieldValues("TipodeCiclo", CInt(tipo)),
            New CLS_FieldValues("ProcesoTerminalCiclo", terminal), New CLS_FieldValues("UseSchedule", True), New CLS_FieldValues("ActivarFirmaLote", True)}, Nothing)
        For Each g As Object() In groups
            Functions.InsertinBook("iGruposFirmantes", New List(Of CLS_FieldValues) From {New CLS_FieldValues("CicloId", id), New CLS_FieldValues("Clave", g(0) & Key),
                New CLS_FieldValues("Descripcion", g(0)), New CLS_FieldValues("OrdenJerarquico", g(1))},
                New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Iniciales", g(2))}})
        Next
        Return New CLS_CicloDeFirmasBAL().GetEntityObject(id)
    End Function

    ''' <summary>
    ''' A terminal procedure for the cycles: it marks the customer given by its parameter @Clave as ended.
    ''' </summary>
    Private Function TerminalProcedure() As Integer
        SqlHelper.ExecuteNonQuery(String.Format("CREATE PROCEDURE usp_Termina{0} @Clave nvarchar(100) AS UPDATE {0}ENC SET Email = 'terminado' WHERE Clave = @Clave", Key), [GLOBAL].CONFIG.SystemConnectionString)
        Call New CLS_ProceduresDbBAL().GetEntityObjects(0)
        Call New CLS_ProgramParametersBAL().GetEntityObjectsList(0)
        Dim procedure As Integer = Functions.InsertinBook("iProceduresDb", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Name", "Termina" & Key)}, Nothing)
        Functions.InsertinBook("iProgramParameters", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ProcedureId", procedure), New CLS_FieldValues("Name", "@Clave")}, Nothing)
        Return procedure
    End Function

    Private Function OpenOnCycle(ByVal cycle As CLS_CicloDeFirmasInfo, Optional ByVal grupo As Integer = 0) As GridView
        Return Open(New CLS_SubsetInfo With {.MultiSelect = True, .IdCicloDeFirmas = cycle.Id},
                    Sub(v)
                        v.TipoFirma = cycle.TipodeCiclo
                        v.CicloFirmasInfo = cycle
                        v.GrupoFirmanteId = grupo
                    End Sub)
    End Function

    ''' <summary>
    ''' Buscar reloads the book's documents; Agregar and Editar open the book editor on a new and on the
    ''' focused document; Eliminar deletes the focused one after the question.
    ''' </summary>
    <Fact>
    Public Sub SearchAddEditAndDeleteWorkOnTheBooksDocuments()
        Dim view As GridView = Open(New CLS_SubsetInfo With {.AllowNew = True, .AllowEdit = True, .AllowDelete = True})
        Functions.InsertinBook(Key, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "cuatro")}, Nothing)
        Click("SearchBarButtonItem")
        Assert.Equal({"uno", "dos", "tres", "cuatro"}, Claves(view))

        Click("AddBarButtonItem", Sub(dialog)
                                      dialog.Controls.Find("Clave", True).Single().Text = "cinco"
                                      Member(Of BarItem)(dialog, "SaveBarButtonItem").PerformClick()
                                      dialog.Close()
                                  End Sub)
        Assert.Contains("cinco", Claves(view))

        Focus(view, "dos")
        Dim edited As Integer
        Click("EditBarButtonItem", Sub(dialog)
                                       edited = CType(dialog, eBook.xEBC110014).DocumentNumber
                                       dialog.Close()
                                   End Sub)
        Assert.Equal(CInt(Stored("dos")("NUM_DOC")), edited)

        Focus(view, "uno")
        Click("DeleteBarButtonItem", Sub(dialog) dialog.DialogResult = DialogResult.Yes)
        Assert.Null(Stored("uno"))
        Assert.DoesNotContain("uno", Claves(view))
    End Sub

    ''' <summary>
    ''' Edits on the grid are written by Guardar; Actualizar offers to save pending edits before
    ''' reloading; closing with pending edits asks first, and No keeps the viewer open.
    ''' </summary>
    <Fact>
    Public Sub GridEditsAreSavedAndNotLostOnRefreshOrClose()
        Dim view As GridView = Open(New CLS_SubsetInfo With {.AllowEditOnGrid = True})
        Focus(view, "uno")
        view.SetRowCellValue(view.FocusedRowHandle, "Email", "nuevo@cliente.example")
        Assert.Equal({"Datos guardados correctamente."}, Click("SaveBarButtonItem"))
        Assert.Equal("nuevo@cliente.example", Stored("uno")("Email"))

        Focus(view, "dos")
        view.SetRowCellValue(view.FocusedRowHandle, "Email", "otro@cliente.example")
        Dim asked As List(Of String) = Click("UpdateBarButtonItem", Sub(dialog) dialog.DialogResult = DialogResult.Yes)
        Assert.Equal("Existen cambios sin guardar, ¿Desea guardar los cambios?", asked.First())
        Assert.Equal("otro@cliente.example", Stored("dos")("Email"))

        Focus(view, "tres")
        view.SetRowCellValue(view.FocusedRowHandle, "Email", "sin@guardar.example")
        WithDialogs(AddressOf Viewer.Close, Sub(dialog) dialog.DialogResult = DialogResult.No)
        Assert.True(Viewer.Visible)
    End Sub

    ''' <summary>
    ''' Exportar a Excel writes the rows to a workbook, Vista Preliminar shows them, Filtrar shows the
    ''' find panel.
    ''' </summary>
    <Fact>
    Public Sub ExportPreviewAndFilterShowTheRows()
        Dim view As GridView = Open(New CLS_SubsetInfo With {.DisplayExcelButton = True, .DisplayPreviewButton = True})
        Dim before As DateTime = Now.AddSeconds(-1)
        Click("ExportExcelBarButtonItem")
        Dim workbook As String = Directory.GetFiles(Path.GetTempPath(), "SubsetGridControl_*.xlsx").Where(Function(f) File.GetLastWriteTime(f) >= before).Single()
        Assert.Contains(BusinessLayer.CLS_Excel.GetExcelData(workbook).Tables(0).Rows.Cast(Of DataRow)(), Function(r) r.ItemArray.Contains("dos@cliente.example"))
        Dim preview As String = Nothing
        Click("PrintPreviewBarButtonItem", Sub(dialog)
                                               preview = dialog.Controls(0).Text
                                               dialog.Close()
                                           End Sub)
        Assert.Contains("tres@cliente.example", preview)
        Assert.False(view.IsFindPanelVisible)
        Click("FilterBarButtonItem")
        Assert.True(view.IsFindPanelVisible)
    End Sub

    ''' <summary>
    ''' The client's mail server (the SMTP sink) and a mail template of that subject for the subset.
    ''' </summary>
    Private Function MailTemplate(ByVal subject As String) As Integer
        ScreenTest.MailServer()
        Return New CLS_EmailTemplate().Save(New CLS_EmailTemplateInfo With {.Name = subject, .EmailSender = "cobranza@lorvavex.example", .DisplayName = "Cobranza",
                                                                           .Subject = subject, .Body = "<p>Su estado de cuenta</p>"})
    End Function

    ''' <summary>
    ''' Enviar Correo mails the subset's template to each checked customer (whatever row has the focus,
    ''' here one without an address), through the mail editor and the client's mail server, and shows the
    ''' progress; without checked rows it asks for one.
    ''' </summary>
    <Fact>
    Public Sub SendMailMailsEachCheckedCustomer()
        Functions.InsertinBook(Key, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "sin correo")}, Nothing)
        Dim subject As String = "Estado de cuenta " & Key
        Dim view As GridView = Open(New CLS_SubsetInfo With {.MultiSelect = True, .DisplayEmailButton = True, .EmailTemplate = MailTemplate(subject)})
        Assert.Equal({"Debe seleccionar al menos un registro."}, Click("SendEmailBarButtonItem"))

        Check(view, "uno", "tres")
        Focus(view, "sin correo")
        Click("SendEmailBarButtonItem", Sub(dialog)
                                            If TypeOf dialog Is xFrmMailTemplate Then Member(Of BarItem)(dialog, "SendBarButtonItem").PerformClick()
                                            If TypeOf dialog Is frmProgress Then dialog.DialogResult = DialogResult.OK
                                        End Sub)

        Dim mails As String() = ScreenTest.Mails(subject).ToArray()
        Assert.Equal(2, mails.Length)
        Assert.Contains(mails, Function(m) m.Contains("uno@cliente.example"))
        Assert.Contains(mails, Function(m) m.Contains("tres@cliente.example"))
    End Sub

    ''' <summary>
    ''' On a single-select subset (no check marks) Enviar Correo mails the focused customer and says so.
    ''' </summary>
    <Fact>
    Public Sub SendMailOnASingleSelectSubsetMailsTheFocusedCustomer()
        Dim subject As String = "Aviso de pago " & Key
        Dim view As GridView = Open(New CLS_SubsetInfo With {.DisplayEmailButton = True, .EmailTemplate = MailTemplate(subject)})
        Focus(view, "dos")
        Dim messages As List(Of String) = Click("SendEmailBarButtonItem", Sub(dialog)
                                                                             If TypeOf dialog Is xFrmMailTemplate Then Member(Of BarItem)(dialog, "SendBarButtonItem").PerformClick() Else dialog.Close()
                                                                         End Sub)
        Assert.Equal({"Correo enviado correctamente."}, messages)
        Assert.Contains("dos@cliente.example", ScreenTest.Mails(subject).Single())
    End Sub

    ''' <summary>
    ''' A process button of the subset runs its stored procedure with the checked rows' values and
    ''' the grid shows what it changed; one whose procedure fails says why, and one clicked once the
    ''' viewer holds no subset does nothing. A process of the signer's group on a PreCarga cycle runs
    ''' on the checked document. Their name=column lists end in ";".
    ''' </summary>
    <Fact>
    Public Sub ProcessButtonRunsItsProcedureOnTheCheckedRows()
        Dim cs As String = [GLOBAL].CONFIG.SystemConnectionString
        SqlHelper.ExecuteNonQuery(String.Format("CREATE PROCEDURE usp_Marca{0} @Claves nvarchar(200) AS UPDATE {0}ENC SET Email = 'marcado' WHERE INSTR(@Claves, Clave) > 0", Key), cs)
        Dim stored As CLS_SubsetInfo = New CLS_SubSet().GetSubSetConfiguration("RecepcionPagoSubset")
        Dim subsetId As Integer = If(stored Is Nothing, New CLS_SubSet().Save(New CLS_SubsetInfo With {.Code = "RecepcionPagoSubset", .Title = "Pagos"}), stored.Id)
        Call New CLS_Button().FindBy(New CLS_ButtonInfo)
        Dim button As Integer = Functions.InsertinBook("iButtons", New List(Of CLS_FieldValues) From {New CLS_FieldValues("IdConfiguracion", subsetId), New CLS_FieldValues("ProgramName", "eBC560012"),
            New CLS_FieldValues("ProgramSectionName", "Consultas"), New CLS_FieldValues("IconPath", ""), New CLS_FieldValues("Prompt", "Marca" & Key),
            New CLS_FieldValues("MinetraParameters", "@Claves=Clave;"), New CLS_FieldValues("ProcessType", CInt(CLS_ButtonInfo.eType.Minetra)),
            New CLS_FieldValues("MinetraOptionType", CInt(LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_OptionTypeInfo.eMinetraElement.Procedimiento))}, Nothing)
        Using picture As New Drawing.Bitmap(16, 16), icon As New MemoryStream
            picture.Save(icon, Drawing.Imaging.ImageFormat.Png)
            Call New CLS_FileAttach().Save(New CLS_FileAttachInfo With {.ProgramSec = "iButtons", .IdSec = button, .AttachDate = Now, .FileName = "icono.png", .FileData = icon.ToArray(), .ContentType = "image/png"})
        End Using
        Functions.InsertinBook("iButtons", New List(Of CLS_FieldValues) From {New CLS_FieldValues("IdConfiguracion", subsetId), New CLS_FieldValues("ProgramName", "eBC560012"),
            New CLS_FieldValues("ProgramSectionName", "Consultas"), New CLS_FieldValues("Prompt", "Falla" & Key), New CLS_FieldValues("ProcessType", CInt(CLS_ButtonInfo.eType.Minetra)),
            New CLS_FieldValues("MinetraOptionType", CInt(LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_OptionTypeInfo.eMinetraElement.Procedimiento))}, Nothing)

        Dim view As GridView = Open(New CLS_SubsetInfo With {.MultiSelect = True})
        Check(view, "uno", "tres")
        Dim group As DevExpress.XtraBars.Ribbon.RibbonPageGroup = Member(Of DevExpress.XtraBars.Ribbon.RibbonPageGroup)(Viewer, "ProcessesRibbonPageGroup")
        WithDialogs(AddressOf group.ItemLinks.Cast(Of BarItemLink)().Single(Function(l) l.Item.Caption = "Marca" & Key).Item.PerformClick, Sub(dialog) dialog.Close())
        Assert.Equal({"marcado", "dos@cliente.example", "marcado"}, {"uno", "dos", "tres"}.Select(Function(c) CStr(Cell(view, c, "Email"))))

        Dim failing As BarItem = group.ItemLinks.Cast(Of BarItemLink)().Single(Function(l) l.Item.Caption = "Falla" & Key).Item
        Assert.StartsWith("ProcessButtonItem_ItemClick: ", WithDialogs(AddressOf failing.PerformClick, Sub(dialog) dialog.Close()).Single())
        Dim subset As CLS_SubsetInfo = Viewer.SubSet
        Viewer.SubSet = Nothing
        Assert.Empty(WithDialogs(AddressOf failing.PerformClick, Sub(dialog) dialog.Close()))
        Assert.Equal(Cursors.Default, Viewer.Cursor)
        Viewer.SubSet = subset

        Dim cycle As CLS_CicloDeFirmasInfo = NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.PreCarga, {New Object() {"PRE", 1, "UP"}})
        Dim grupo As Integer = CInt(New CLS_GruposFirmantesBAL().GetEntityObjects(cycle.Id).Rows(0)("NUM_DOC"))
        TerminalProcedure()
        Functions.InsertinBook("iButtons", New List(Of CLS_FieldValues) From {New CLS_FieldValues("IdConfiguracion", grupo), New CLS_FieldValues("ProgramName", "xEBC560000"),
            New CLS_FieldValues("ProgramSectionName", "Procedimientos"), New CLS_FieldValues("Prompt", "Termina" & Key), New CLS_FieldValues("MinetraParameters", "@Clave=Clave;"),
            New CLS_FieldValues("ProcessType", CInt(CLS_ButtonInfo.eType.Minetra)), New CLS_FieldValues("MinetraOptionType", CInt(LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_OptionTypeInfo.eMinetraElement.Process))}, Nothing)
        Viewer.Close()
        view = OpenOnCycle(cycle, grupo)
        Check(view, "dos")
        Dim termina As BarItem = Member(Of DevExpress.XtraBars.Ribbon.RibbonPageGroup)(Viewer, "ProcessesRibbonPageGroup").ItemLinks.Cast(Of BarItemLink)().Single(Function(l) l.Item.Caption = "Termina" & Key).Item
        Assert.Empty(WithDialogs(AddressOf termina.PerformClick, Sub(dialog) dialog.Close()))
        Assert.Equal("terminado", Me.Stored("dos")("Email"))
    End Sub

    ''' <summary>
    ''' Firmar signs the checked documents for the user's group once the groups before it signed (else
    ''' the Mensaje column names the group missing); Cancelar Firma withdraws the signature; Descartar
    ''' takes a document out of the book.
    ''' </summary>
    <Fact>
    Public Sub SignCancelAndDiscardFollowTheCycle()
        Dim cycle As CLS_CicloDeFirmasInfo = NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador, {New Object() {"REV", 1, "OT"}, New Object() {"AUT", 2, "UP"}})
        Dim groups As DataTable = New CLS_GruposFirmantesBAL().GetEntityObjects(cycle.Id)
        Dim view As GridView = OpenOnCycle(cycle)
        Dim dos As Integer = CInt(Stored("dos")("NUM_DOC"))
        Check(view, "uno", "dos")
        Assert.Equal({"Proceso finalizado. Revise la columna de mensaje"}, Click("SignDocumentBarButtonItem"))
        Assert.Equal("Falta la firma del grupo [REV" & Key & "].", Cell(view, "dos", "Mensaje"))

        Dim historial As New CLS_HistorialDeFirmasBAL
        historial.Save(historial.CreateRegistroHistorialFirmasWF(cycle.Id, CInt(groups.Rows(0)("NUM_DOC")), dos, "OT", True, 1, 1, BookId))
        Check(view, "dos")
        Click("SignDocumentBarButtonItem")
        Assert.Equal("Documento firmado.", Cell(view, "dos", "Mensaje"))
        Assert.NotNull(New CLS_FIrmaDeDocumento().GetFirmas(cycle.Id, groups.Rows(1)("NUM_DOC"), dos))

        Check(view, "dos")
        Click("CancelBarButtonItem")
        Assert.Equal("Firma cancelada.", Cell(view, "dos", "Mensaje"))
        Assert.Null(New CLS_FIrmaDeDocumento().GetFirmas(cycle.Id, groups.Rows(1)("NUM_DOC"), dos))

        Check(view, "tres")
        Click("DescartarBarButtonItem")
        Assert.Null(Stored("tres"))
        Assert.Equal({"uno", "dos"}, Claves(view))
    End Sub

    ''' <summary>
    ''' Terminar Ciclo runs the cycle's terminal procedure on each checked document, with its columns as
    ''' parameters, only when all of them are validated.
    ''' </summary>
    <Fact>
    Public Sub TerminarRunsTheTerminalProcedureOnValidatedDocuments()
        Dim view As GridView = OpenOnCycle(NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador, {New Object() {"AUT", 1, "UP"}}, TerminalProcedure()))
        Check(view, "uno", "tres")
        Assert.Equal({"Se seleccionó al menos un documento que no ha sido validado"}, Click("TerminarCicloBarButtonItem"))
        Assert.Equal("uno@cliente.example", Stored("uno")("Email"))
        Check(view, "uno", "dos")
        Assert.Equal({"Proceso terminado correctamente."}, Click("TerminarCicloBarButtonItem"))
        Assert.Equal({"terminado", "terminado", "tres@cliente.example"}, {"uno", "dos", "tres"}.Select(Function(c) CStr(Stored(c)("Email"))))
    End Sub

    ''' <summary>
    ''' A cycle that ends by itself (AutoFinalizaProceso) runs its terminal procedure on every validated
    ''' document as soon as the viewer opens; a cycle without signer groups says so on opening.
    ''' </summary>
    <Fact>
    Public Sub AutoEndingCycleRunsTheTerminalProcedureOnOpening()
        Assert.Equal({"EventsBarButtonItem_ItemClick: No existen grupos firmantes asociados a este ciclo"},
                     WithDialogs(Sub() OpenOnCycle(NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador, {})), Sub(dialog) dialog.Close()))
        Viewer.Close()
        Dim cycle As CLS_CicloDeFirmasInfo = NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador, {New Object() {"AUT", 1, "UP"}}, TerminalProcedure())
        cycle.AutoFinalizaProceso = True
        OpenOnCycle(cycle)
        Assert.Equal({"terminado", "terminado", "tres@cliente.example"}, {"uno", "dos", "tres"}.Select(Function(c) CStr(Stored(c)("Email"))))
    End Sub

    ''' <summary>
    ''' A document whose validation mark is empty is not validated: the cycle that ends by itself passes
    ''' over it to the validated ones after it, and Terminar Ciclo says so when it is checked.
    ''' </summary>
    <Fact>
    Public Sub EmptyValidationMarkIsNotValidated()
        SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0}ENC SET Validado = NULL WHERE Clave = 'uno'", Key), [GLOBAL].CONFIG.SystemConnectionString)
        Dim cycle As CLS_CicloDeFirmasInfo = NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador, {New Object() {"AUT", 1, "UP"}}, TerminalProcedure())
        cycle.AutoFinalizaProceso = True
        Dim view As GridView = Nothing
        Assert.Empty(WithDialogs(Sub() view = OpenOnCycle(cycle), Sub(dialog) dialog.Close()))
        Assert.Equal({"uno@cliente.example", "terminado", "tres@cliente.example"}, {"uno", "dos", "tres"}.Select(Function(c) CStr(Stored(c)("Email"))))
        Check(view, "uno", "dos")
        Assert.Equal({"Se seleccionó al menos un documento que no ha sido validado"}, Click("TerminarCicloBarButtonItem"))
        Assert.Equal("uno@cliente.example", Stored("uno")("Email"))
    End Sub

    ''' <summary>
    ''' Firmas Por Lote creates, when asked, the series of the user's group and signs every listed
    ''' document in that batch; without the user's group it says so, in either kind of cycle.
    ''' </summary>
    <Fact>
    Public Sub BatchSigningCreatesTheGroupsSeriesAndSignsEveryDocument()
        Dim cycle As CLS_CicloDeFirmasInfo = NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.PreCarga, {New Object() {"LOTE", 1, "UP"}})
        Dim group As Integer = CInt(New CLS_GruposFirmantesBAL().GetEntityObjects(cycle.Id).Rows(0)("NUM_DOC"))
        OpenOnCycle(cycle, group)
        Viewer.GrupoFirmanteId = 0
        For Each tipo As CLS_CicloDeFirmasInfo.eTipoDeCiclo In {CLS_CicloDeFirmasInfo.eTipoDeCiclo.FlujoDeTrabajo, CLS_CicloDeFirmasInfo.eTipoDeCiclo.PreCarga}
            cycle.TipodeCiclo = tipo
            Assert.Equal({"El usuario no pertenece a ningún grupo firmante del ciclo de firma."}, Click("FirmasPorLoteBarButtonItem"))
        Next
        Viewer.GrupoFirmanteId = group
        Dim asked As List(Of String) = Click("FirmasPorLoteBarButtonItem",
                                             Sub(dialog)
                                                 If TypeOf dialog Is xEBD440010 Then
                                                     CType(dialog, xEBD440010).FirmarButton.PerformClick()
                                                     dialog.Close()
                                                 Else
                                                     dialog.DialogResult = DialogResult.OK
                                                 End If
                                             End Sub)
        Assert.StartsWith("No se encontró una serie asociada a este grupo firmante", asked.Single())
        Assert.Equal(1, New CLS_MatriculaBAL().GetMatriculas("LOTE" & Key).NextFol)
        For Each clave As String In {"uno", "dos", "tres"}
            Assert.NotNull(New CLS_FIrmaDeDocumento().GetFirmas(cycle.Id, group, CInt(Stored(clave)("NUM_DOC"))))
        Next
    End Sub

    ''' <summary>
    ''' Seguimiento: Registrar Llamada and Calendarizar Seguimiento add activities about the checked
    ''' document to the agenda; Historial lists that document's activities.
    ''' </summary>
    <Fact>
    Public Sub FollowUpsAreStoredInTheAgendaAndListedInTheHistory()
        Dim view As GridView = OpenOnCycle(NewCycle(CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador, {New Object() {"AUT", 1, "UP"}}))
        Dim uno As Integer = CInt(Stored("uno")("NUM_DOC"))
        For Each item As String In {"RegistrarLlamadaBarButtonItem", "CalendarizarSeguimientoBarButtonItem"}
            Check(view, "uno")
            Click(item, Sub(dialog)
                            If TypeOf dialog Is Schedule.Forms.xSCCActivityForm Then
                                dialog.Controls.Find("ComentarioMemoEdit", True).Single().Text = item & Key
                                CType(dialog, Schedule.Forms.xSCCActivityForm).GuardarButton.PerformClick()
                            End If
                            dialog.Close()
                        End Sub)
        Next
        Dim activities As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT TipoActividad, IdHelp1 FROM Agenda_Sistema WHERE Comentario LIKE '%{0}' ORDER BY NUM_DOC", Key), [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal({"Llamada", "Seguimiento"}, activities.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("TipoActividad"))))
        Assert.All(activities.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(uno, CInt(r("IdHelp1"))))

        Dim listed As DataTable = Nothing
        Check(view, "uno")
        Click("HistoralSeguimientosBarButtonItem", Sub(dialog)
                                                       listed = CType(Member(Of DevExpress.XtraGrid.GridControl)(dialog, "m_Grid").DataSource, DataTable)
                                                       dialog.Close()
                                                   End Sub)
        Assert.Contains(listed.Rows.Cast(Of DataRow)(), Function(r) CStr(r("Comentario")) = "RegistrarLlamadaBarButtonItem" & Key)
    End Sub

End Class
