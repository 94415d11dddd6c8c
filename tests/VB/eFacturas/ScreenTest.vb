Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures
Imports LORVAVEX.PROCNASA

''' <summary>
''' What a user does on 007's screens, for their tests: the main form shown behind the licence check
''' (its Load skipped), the screens' items clicked and their editors set, and the dialogs they
''' open answered: a file dialog gets the next file of the test (Nothing cancels it), a folder
''' dialog the test's folder, a question Yes, a message OK; any other window is handed to the test
''' and closed.
''' </summary>
Public MustInherit Class ScreenTest
    Implements IDisposable

    Protected ReadOnly Main As xFEM100011
    ''' <summary>
    ''' Unique text for this test's series, customers and files (the databases live through a run).
    ''' </summary>
    Protected ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 6).ToUpperInvariant()
    ''' <summary>
    ''' The folder of the files made for the test and by the screens.
    ''' </summary>
    Protected ReadOnly Folder As String

    Protected Sub New()
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = 1, .Login = "prueba", .Nombre = "Usuario de prueba"}
        Call New CLS_eFacturacion().ExecuteAssemblyBookStructure()
        Folder = IO.Path.Combine(IO.Path.GetTempPath(), "pantallas" & Tag)
        IO.Directory.CreateDirectory(Folder)
        Main = New xFEM100011
        ' Load returns at once while bEnableEvents is False; its Finally sets it back to True.
        GetType(xFEM100011).GetField("bEnableEvents", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, False)
        Main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Close()
        Main.Dispose()
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Clicks the bar or ribbon item of the screen (or of the main form); gives the dialogs it opened.
    ''' </summary>
    Protected Function Click(ByVal owner As Object, ByVal item As String, ParamArray files() As String) As List(Of String)
        Return Answering(AddressOf Member(Of BarItem)(owner, item).PerformClick, files)
    End Function

    ''' <summary>
    ''' Opens the screen of the main form's item and, with its buttons, imports each of two files, then saves.
    ''' </summary>
    Protected Sub ImportTwoFilesAndSave(ByVal item As String, ByVal files() As String)
        Answering(AddressOf Member(Of BarItem)(Main, item).PerformClick, files,
            look:=Sub(screen)
                      For Each button As String In {"bbtnImportar", "bbtnImportar", "bbtnGuardar"}
                          Member(Of BarItem)(screen, button).PerformClick()
                      Next
                  End Sub)
    End Sub

    ''' <summary>
    ''' Runs a routine of MOD_General (the program's module), as its menus and command line do.
    ''' </summary>
    Protected Shared Sub Perform(ByVal routine As String, ParamArray args() As Object)
        GetType(xFEM100011).Assembly.GetType("LORVAVEX.MINETRA.Satelites.Dalvatix.MOD_General").GetMethod(routine).Invoke(Nothing, args)
    End Sub

    ''' <summary>
    ''' Runs Act and works on the first screen of type T it opened, a dialog or a window of the main form,
    ''' which is then closed; the other windows on the way go to Look. Gives the messages shown (the
    ''' windows left out).
    ''' </summary>
    Protected Function Use(Of T As Form)(ByVal act As Action, ByVal work As Action(Of T), Optional ByVal look As Action(Of Form) = Nothing) As List(Of String)
        ' The windows' captions: Answering lists each window it sees beside the messages.
        Dim windows As New List(Of String)
        Dim used As Boolean = False
        Dim workOrLook As Action(Of Form) = Sub(form)
                                                windows.Add(form.Text & ": ")
                                                If TypeOf form Is T AndAlso Not used Then
                                                    used = True
                                                    work(CType(form, T))
                                                ElseIf look IsNot Nothing Then
                                                    look(form)
                                                End If
                                            End Sub
        Dim said As List(Of String) = Answering(act, look:=workOrLook)
        If Not used Then
            Dim screen As T = Opened(Of T)()
            used = True
            said.AddRange(Answering(Sub() work(screen), look:=workOrLook))
            screen.Close()
        End If
        said.RemoveAll(Function(s) windows.Any(Function(w) s.StartsWith(w, StringComparison.Ordinal)))
        Return said
    End Function

    ''' <summary>
    ''' Clicks the main form's item and works on the screen of type T it opened, as Use does.
    ''' </summary>
    Protected Function Use(Of T As Form)(ByVal item As String, ByVal work As Action(Of T), Optional ByVal look As Action(Of Form) = Nothing) As List(Of String)
        Return Use(AddressOf Member(Of BarItem)(Main, item).PerformClick, work, look)
    End Function

    ''' <summary>
    ''' The screen of type T that the last action opened in the main form.
    ''' </summary>
    Protected Shared Function Opened(Of T As Form)() As T
        Dim screen As T = Application.OpenForms.OfType(Of T)().LastOrDefault()
        Assert.True(screen IsNot Nothing, GetType(T).Name & " is not open")
        Return screen
    End Function

    ''' <summary>
    ''' Runs Act, answering the dialogs it opens; gives them as "caption: text" in order. A window
    ''' that is no file, folder or message dialog is handed to Look (after Act's own handler has
    ''' returned, so what Look opens is answered too) and closed; what Look throws is thrown once Act
    ''' has returned.
    ''' </summary>
    Protected Function Answering(ByVal act As Action, Optional ByVal files() As String = Nothing, Optional ByVal look As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim pending As New Queue(Of String)(If(files, {}))
        Dim failures As New List(Of Exception)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not handled.Contains(f)).ToArray()
                        handled.Add(dialog)
                        Answer(dialog, seen, pending, look, failures)
                    Next
                End Sub
            timer.Start()
            act()
            Application.DoEvents()
        End Using
        If failures.Count > 0 Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failures(0)).Throw()
        Return seen
    End Function

    Private Sub Answer(ByVal dialog As Form, ByVal seen As List(Of String), ByVal pending As Queue(Of String), ByVal look As Action(Of Form), ByVal failures As List(Of Exception))
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim all As List(Of Control) = Descendants(dialog)
        If dialog.GetType().Name = "MessageBoxForm" Then
            seen.Add(dialog.Text & ": " & MessageText(dialog))
            Dim buttons As Button() = CType(dialog.GetType().GetField("buttons", flags).GetValue(dialog), Button())
            Dim answer As Button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.DialogResult = DialogResult.Yes)
            Call If(answer, buttons.First(Function(b) b IsNot Nothing)).PerformClick()
        ElseIf all.Any(Function(c) c.GetType().Name = "FolderBrowserTreeView") Then
            Dim tree As Control = all.First(Function(c) c.GetType().Name = "FolderBrowserTreeView")
            Dim browser As FolderBrowserDialog = CType(tree.GetType().GetField("parentDialog", flags).GetValue(tree), FolderBrowserDialog)
            browser.SelectedPath = Folder
            CType(GetType(FolderBrowserDialog).GetField("okButton", flags).GetValue(browser), Button).PerformClick()
        ElseIf dialog.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
            Dim file As String = pending.Dequeue()
            If file Is Nothing Then
                all.OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Text.Contains("Cancel")).PerformClick()
                Return
            End If
            all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
            all.OfType(Of Button)().First(Function(b) b.Visible AndAlso b.DialogResult <> DialogResult.Cancel AndAlso Not b.Text.Contains("Cancel") AndAlso Not b.Text.Contains("Help")).PerformClick()
        Else
            seen.Add(dialog.Text & ": " & String.Join(" ", all.Select(Function(c) c.Text).Where(Function(t) t <> "")))
            dialog.BeginInvoke(Sub()
                                   Try
                                       If look IsNot Nothing Then look(dialog)
                                   Catch ex As Exception
                                       failures.Add(ex)
                                   Finally
                                       dialog.Close()
                                   End Try
                               End Sub)
        End If
    End Sub

    Protected Shared Function Descendants(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(Descendants(c))
        Next
        Return all
    End Function

    ''' <summary>
    ''' Ticks the rows of the screen's grid whose column has the value, as the user ticks the
    ''' check-mark column (GridCheckMarksSelection); gives how many.
    ''' </summary>
    Protected Shared Function Tick(ByVal view As GridView, ByVal column As String, ByVal value As Object) As Integer
        Dim ticked As List(Of Integer) = Rows(view).Where(Function(h) Equals(Convert.ToString(view.GetRowCellValue(h, column)), Convert.ToString(value))).ToList()
        For Each h As Integer In ticked
            view.SetRowCellValue(h, "CheckMarkSelection", True)
        Next
        Return ticked.Count
    End Function

    ''' <summary>
    ''' The data rows the grid shows.
    ''' </summary>
    Protected Shared Function Rows(ByVal view As GridView) As List(Of Integer)
        Return Enumerable.Range(0, view.RowCount).Select(Function(i) view.GetVisibleRowHandle(i)).Where(Function(h) view.IsDataRow(h)).ToList()
    End Function

    ''' <summary>
    ''' The values of a column in the rows the grid shows.
    ''' </summary>
    Protected Shared Function Column(ByVal view As GridView, ByVal name As String) As List(Of String)
        Return Rows(view).Select(Function(h) Convert.ToString(view.GetRowCellValue(h, name))).ToList()
    End Function

    ''' <summary>
    ''' The folios of this test's series that the grid shows.
    ''' </summary>
    Protected Function Folios(ByVal view As GridView) As List(Of Integer)
        Return Rows(view).Where(Function(h) Convert.ToString(view.GetRowCellValue(h, "FolioSeries")) = Tag).Select(Function(h) CInt(Val(Convert.ToString(view.GetRowCellValue(h, "FolioNumber"))))).ToList()
    End Function

    ''' <summary>
    ''' A voucher of this test's series, issued on that date (what the stamping leaves in the books).
    ''' </summary>
    Protected Function Voucher(ByVal folio As Integer, ByVal fecha As Date, Optional ByVal email As String = "cliente@example.com", Optional ByVal addenda As String = "") As CLS_ComprobanteInfo
        Dim info As New CLS_ComprobanteInfo With {.FolioSeries = Tag, .FolioNumber = folio, .FolioApprovalNumber = 4321, .InvoiceDate = fecha, .ReceptorRfc = "XAXX010101000",
            .ReceptorName = "Cliente " & Tag, .SubTotal = 100D, .Iva = 16D, .Total = 116D, .UUID = Guid.NewGuid().ToString(), .Email = email,
            .CFDXML = String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Serie=""{0}"" Folio=""{1}"" Total=""116"">{2}</cfdi:Comprobante>", Tag, folio,
                                    If(addenda = "", "", "<cfdi:Addenda>" & addenda & "</cfdi:Addenda>"))}
        Call New CLS_ComprobanteBAL().Save(info)
        Return info
    End Function

    ''' <summary>
    ''' The stored voucher.
    ''' </summary>
    Protected Shared Function Stored(ByVal info As CLS_ComprobanteInfo) As CLS_ComprobanteInfo
        Return New CLS_ComprobanteBAL().GetComprobante(New CLS_ComprobanteInfo With {.Id = info.Id, .ComprobanteBookId = info.ComprobanteBookId})
    End Function

    ''' <summary>
    ''' The mails the SMTP sink received that mention the text.
    ''' </summary>
    Friend Shared Function Mails(ByVal text As String) As List(Of String)
        Return IO.Directory.GetFiles(IO.Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILDIR"), "new")).Select(Function(f) IO.File.ReadAllText(f)).
            Where(Function(m) m.Contains(text)).ToList()
    End Function

    ''' <summary>
    ''' The client's mail server: the SMTP sink of the test run.
    ''' </summary>
    Friend Shared Sub MailServer()
        Dim estuder As String = [GLOBAL].CONFIG.EstuderConnectionString
        DataAccess.SqlHelper.ExecuteNonQuery("DELETE FROM dbClientConfiguration", estuder)
        DataAccess.SqlHelper.ExecuteNonQuery("INSERT INTO dbClientConfiguration (ClientName, SmtpServer, SmtpPort, SmtpLogin, SmtpSSL) VALUES ('Pruebas', '127.0.0.1', " &
                                             Environment.GetEnvironmentVariable("SMTP_PORT") & ", 'facturas@example.com', 0)", estuder)
    End Sub

    ''' <summary>
    ''' Series 1, where the one-row-per-invoice sheets save their pre-invoices.
    ''' </summary>
    Protected Function SeriesOne() As CLS_SerieInfo
        If New CLS_SerieBAL().GetSerie(1) Is Nothing Then DalvatixTests.NewSerie("S" & Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Return New CLS_SerieBAL().GetSerie(1)
    End Function

    ''' <summary>
    ''' The pre-invoices of an operation book whose receptor has that RFC, in the order saved: their header rows and lines.
    ''' </summary>
    Protected Shared Function PreInvoices(ByVal bookId As Integer, ByVal rfc As String) As List(Of CLS_OperacionInfo)
        Dim serie As New CLS_SerieInfo With {.BookId = bookId}
        Dim header As String = New CLS_Book().GetBook(bookId).HeaderTableName
        Return DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT NUM_DOC FROM {0} WHERE Rfc = '{1}' ORDER BY NUM_DOC", header, rfc), [GLOBAL].CONFIG.SystemConnectionString).
            Rows.Cast(Of DataRow)().Select(Function(r) New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL().GetOperacion(serie, CInt(r(0)))).ToList()
    End Function

    ''' <summary>
    ''' A customer of the catalogue (its number is the one the interface sheets carry) and a branch.
    ''' </summary>
    Protected Function Customer(ByVal rfc As String) As Integer
        Call New CLS_ClienteDAO().GetClienteByRfc(rfc)
        Return Functions.InsertinBook("eClient", New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", rfc), New CLS_FieldValues("NombreComercial", "Interfase " & Tag)}, Nothing)
    End Function

    Protected Function Branch() As Integer
        Call New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_SucursalBAL().GetSucursal(1)
        Return Functions.InsertinBook("eFact_Sucursales", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Matriz " & Tag)}, Nothing)
    End Function

End Class
