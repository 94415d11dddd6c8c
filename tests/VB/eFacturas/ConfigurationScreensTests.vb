Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA

''' <summary>
''' The configuration screens of the main menu, each run from its ribbon item: settings and catalogues in the
''' book editor, the certificates loaded from their files and listed, the SAT's lists, the print and mail
''' screens, and the initial set-up assistants.
''' </summary>
<Collection("GUI")>
Public Class ConfigurationScreensTests
    Inherits ScreenTest

    ''' <summary>
    ''' Writes the fields of the editor's document (pairs of field and value).
    ''' </summary>
    Private Shared Sub Fill(ByVal editor As eBook.xEBC110014, ParamArray values() As Object)
        For i As Integer = 0 To values.Length - 2 Step 2
            CType(editor.FieldsPanel.Controls(CStr(values(i))), BaseEdit).EditValue = values(i + 1)
        Next
    End Sub

    Private Shared Sub Save(ByVal editor As eBook.xEBC110014, ParamArray values() As Object)
        Fill(editor, values)
        editor.SaveBarButtonItem.PerformClick()
    End Sub

    ''' <summary>
    ''' A new document of the editor's book, saved.
    ''' </summary>
    Private Shared Sub SaveNew(ByVal editor As eBook.xEBC110014, ParamArray values() As Object)
        editor.NewBarButtonItem.PerformClick()
        Save(editor, values)
    End Sub

    ''' <summary>
    ''' The documents of a book: the values of the fields, joined by ":".
    ''' </summary>
    Private Shared Function Values(ByVal book As String, ParamArray fields() As String) As List(Of String)
        Dim sql As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC", New CLS_Book().GetBook(book).HeaderTableName)
        Return DataAccess.SqlHelper.ExecuteDatatable(sql, [GLOBAL].CONFIG.SystemConnectionString).Rows.Cast(Of DataRow)().
            Select(Function(r) String.Join(":", fields.Select(Function(f) Convert.ToString(r(f))))).ToList()
    End Function

    ''' <summary>
    ''' Settings (general, of ValidaNET, of ReciboNET, of the interface and of the reception interface): each
    ''' opens on its one document, which saving replaces; a value that is no number is refused.
    ''' </summary>
    <Fact>
    Public Sub SettingsScreensKeepTheirOneDocument()
        ' The ReciboNET installation's step that stores its settings.
        Call New LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_GeneralConfigBAL().UpdateParams()
        For Each setting In {("GeneralConfigBarButtonItem", "eFact_GeneralConfig", "CFDVersion", 1, 2),
                             ("ConfigGralValidaNetBButtonItm", "eFact_GeneralConfig", "CFDVersion", 3, 2),
                             ("ConfigReciboNetBButtonItm", "RECIBOGENERALCONFIG", "idGuardataProject", 7, 0),
                             ("InterfaseConfigBarButtonItem", "eFact_ConfiguracionInterfase", "InterfaseType", 1, 0),
                             ("InterfaseBetaConfigBarButtonItem", "eFact_ConfiguracionInterfaseRecepcion", "InterfaseType", 1, 0)}
            Dim item As String = setting.Item1, book As String = setting.Item2, field As String = setting.Item3
            For Each value As Integer In {setting.Item4, setting.Item5}
                Use(Of BookEditorForm)(item, Sub(editor) Save(editor, field, value))
                Assert.Equal({CStr(value)}, Values(book, field))
            Next
            Dim refused As List(Of String) = Use(Of BookEditorForm)(item, Sub(editor) Save(editor, field, "uno"))
            Assert.Contains(String.Format("Información: El valor del campo [{0}] no es válido.", field), refused)
            Assert.Equal({CStr(setting.Item5)}, Values(book, field))
        Next
    End Sub

    ''' <summary>
    ''' Catalogues (users' restrictions, mail rules): two documents of their own; a number field that is no
    ''' number is refused.
    ''' </summary>
    <Fact>
    Public Sub CatalogueScreensSaveTheirDocuments()
        Dim permiso As Integer = New Random().Next(100000, 999999)
        Dim refused As List(Of String) = Use(Of xFER130010)("RestriccionesBarButtonItem",
            Sub(editor)
                SaveNew(editor, "NombreUsuario", "uno" & Tag, "Permiso", permiso, "Permitido", True)
                SaveNew(editor, "NombreUsuario", "dos" & Tag, "Permiso", permiso + 1, "Permitido", False)
                SaveNew(editor, "NombreUsuario", "tres" & Tag, "Permiso", "cinco")
            End Sub)
        Assert.Contains("Información: El valor del campo [Permiso] no es válido.", refused)
        Assert.Equal({"uno" & Tag & ":" & permiso & ":True", "dos" & Tag & ":" & permiso + 1 & ":False"},
                     Values("eFact_Permisos", "NombreUsuario", "Permiso", "Permitido").Where(Function(p) p.Contains(Tag)).ToArray())

        Use(Of xFEC840010)("RulersSendMailBarButtonItem",
            Sub(editor)
                SaveNew(editor, "Rfc", "UNO" & Tag, "Email", "uno@example.com", "OperationType", 1)
                SaveNew(editor, "Rfc", "DOS" & Tag, "Email", "dos@example.com", "OperationType", 2)
            End Sub)
        Assert.Equal({"UNO" & Tag & ":uno@example.com", "DOS" & Tag & ":dos@example.com"},
                     Values("eFact_EmailRuler", "Rfc", "Email").Where(Function(r) r.Contains(Tag)).ToArray())
    End Sub

    ''' <summary>
    ''' Certificados loads two certificates from their files, in use, and refuses a key whose password is wrong;
    ''' Listado Certificado lists them, without their files and password.
    ''' </summary>
    <Fact>
    Public Sub CertificatesAreLoadedFromTheirFilesAndListed()
        Dim made As TestCertificate() = {New TestCertificate(Folder, "UNO" & Tag & "AB1"), New TestCertificate(Folder, "DOS" & Tag & "AB1")}
        Dim seen As List(Of String) = Use(Of xFEC230011)("rbbtnCertificados",
            Sub(editor)
                Fill(editor, "CertificateFile", made(0).CertificateFile, "KeyFile", made(0).KeyFile, "KeyPassword", "otra")
                editor.LoadCertificateBarButtonItem.PerformClick()
                For Each certificate As TestCertificate In made
                    editor.NewBarButtonItem.PerformClick()
                    Fill(editor, "CertificateFile", certificate.CertificateFile, "KeyFile", certificate.KeyFile, "KeyPassword", TestCertificate.Password)
                    editor.LoadCertificateBarButtonItem.PerformClick()
                Next
            End Sub)
        Assert.Contains(seen, Function(m) m.StartsWith("Importante: ") AndAlso m.Contains("contraseña"))
        Assert.Equal(2, seen.Where(Function(m) m.StartsWith("Información: Se cargó el certificado")).Count())
        Assert.Equal({made(0).SerialNumber & ":True", made(1).SerialNumber & ":True"},
                     Values("eFact_Certificados", "SerialNumber", "IsActive").Where(Function(c) made.Any(Function(m) c.StartsWith(m.SerialNumber))).ToArray())

        Use(Of xFEC230210)("ListadoCertificadoBButtonItm",
            Sub(list)
                Assert.Equal({"UNO" & Tag & "AB1", "DOS" & Tag & "AB1"}, Column(list.ListadoGridView, "Rfc").Where(Function(r) r.Contains(Tag)).ToArray())
                Assert.Null(list.ListadoGridView.Columns("KeyPassword"))
            End Sub)
        TestCertificate.Deactivate(Folder)
    End Sub

    ''' <summary>
    ''' The SAT's lists, as downloaded: Listado Sellos y Folios SAT shows the seals or the folios of an RFC, Lista
    ''' folios SAT the folios of an RFC and a series. Descarga Certificados reports a list it cannot download
    ''' and closes its wait form.
    ''' </summary>
    <Fact>
    Public Sub SatListsShowTheRowsOfTheirFilters()
        Dim rfc As String = "SAT" & Tag & "AB1"
        Dim sat As String = IO.Path.Combine(Environment.GetEnvironmentVariable("SAT_FTP_DIR"), "agti_servicio_ftp", "verifica_comprobante_ftp")
        IO.File.Delete(IO.Path.Combine(sat, "CSD.txt"))
        Assert.StartsWith(": PerformDownloadCertificates: CLS_CertificadoBAL.DownloadCertificatesFromSAT: ", Click(Main, "DescargaCertificadosBButtonItm").Last())
        Assert.Empty(Application.OpenForms.OfType(Of DevExpress.XtraWaitForm.WaitForm)())
        IO.File.WriteAllLines(IO.Path.Combine(sat, "CSD.txt"), {"no_serie|fec_inicial_cert|fec_final_cert|RFC|edo_certificado",
            "30001" & Tag & "|2020-01-01 00:00:00|2030-01-01 00:00:00|" & rfc & "|A", "30002" & Tag & "|2020-01-01 00:00:00|2030-01-01 00:00:00|" & rfc & "|R",
            "30003" & Tag & "|2020-01-01 00:00:00|2030-01-01 00:00:00|OTR010101AB1|A"})
        IO.File.WriteAllLines(IO.Path.Combine(sat, "foliosCFD.txt"), {"RFC|NoAprobacion|AnoAprobacion|Serie|FolioInicial|FolioFinal",
            rfc & "|11|2011|A|1|500", rfc & "|12|2012|B|501|900", "OTR010101AB1|13|2013|A|1|100"})
        Assert.Equal(": Se registraron los certificados correctamente.", Click(Main, "DescargaCertificadosBButtonItm").Last())
        Call New CLS_SerieBAL().DownloadFoliosFromSAT()

        Use(Of xFEC230310)("ListaSellosFoliosBButtonItm",
            Sub(list)
                list.RfcTextEdit.Text = rfc
                list.ConsultarBarButtonItem.PerformClick()
                Assert.Equal({"30001" & Tag, "30002" & Tag}, Column(list.ListadoGridView, "NoSerie"))
                list.ListaComboBoxEdit.SelectedIndex = 1
                list.ConsultarBarButtonItem.PerformClick()
                Assert.Equal({"A", "B"}, Column(list.ListadoGridView, "Serie"))
            End Sub)
        Use(Of xFEC240310)("ListaFoliosSATBButtonItm",
            Sub(list)
                list.RfcTextEdit.Text = rfc
                list.SerieTextEdit.Text = "B"
                list.ConsultarBarButtonItem.PerformClick()
                Assert.Equal({"501:900"}, Rows(list.ListadoGridView).Select(Function(h) list.ListadoGridView.GetRowCellValue(h, "FolioInicial") & ":" & list.ListadoGridView.GetRowCellValue(h, "FolioFinal")))
            End Sub)
    End Sub

    ''' <summary>
    ''' Formato Impresión opens the print formats screen and the three print rules items the print rules screen,
    ''' each showing the formats or rules of its book.
    ''' </summary>
    <Fact>
    Public Sub PrintItemsOpenThePrintFormatsAndRulesScreens()
        Dim formats As New CLS_PrintTemplateBAL
        formats.Save(New CLS_PrintTemplateInfo With {.Descripcion = "Uno " & Tag, .ReportType = "Rptx"})
        formats.Save(New CLS_PrintTemplateInfo With {.Descripcion = "Dos " & Tag, .ReportType = "Rptx"})
        Dim rules As New CLS_PrintRuleBAL
        ' Rules of this test's series alone (a rule without conditions would fit every voucher of the run).
        For Each name As String In {"Regla uno ", "Regla dos "}
            Dim rule As New CLS_RuleInfo With {.Nombre = name & Tag}
            rule.Rules.Add(New CLS_RuleInfo.CLS_RuleFieldsInfo With {.RuleFieldName = "FolioSeries", .RuleFieldValue = Tag})
            rules.Save(rule)
        Next

        Use(Of xFEC710011)("rbbtnFormatoImpresion",
            Sub(screen) Assert.Equal({"Uno " & Tag, "Dos " & Tag}, Column(Member(Of GridView)(screen, "GridView1"), "TemplateName").Where(Function(n) n.EndsWith(Tag))))
        For Each item As String In {"PrintRulesBarButtonItem", "ReglasImpresionBButtonItm", "ConfigReglasImpresionBButtonItm"}
            Use(Of xFEC700010)(item,
                Sub(screen) Assert.Equal({"Regla uno " & Tag, "Regla dos " & Tag}, Column(Member(Of GridView)(screen, "PrintRulesGridView"), "RuleName").Where(Function(n) n.EndsWith(Tag))))
        Next
    End Sub

    ''' <summary>
    ''' Plantillas Correo lists the mail of each voucher type (two of their own) and keeps what the mail template
    ''' screen accepts for each; a sender that is no address is refused there and nothing changes.
    ''' </summary>
    <Fact>
    Public Sub MailTemplatesAreEditedInTheMailTemplateScreen()
        Dim types As Integer() = {"UNO", "DOS"}.Select(Function(t) Functions.InsertinBook("eFact_OperType", New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("Clave", t & Tag), New CLS_FieldValues("TypeDescription", "Tipo " & t & " " & Tag)}, Nothing)).ToArray()
        Dim sender As String = ""
        Dim seen As List(Of String) = Use(Of xFEC220012)("rbbtnPlantillaCorreo",
            Sub(list)
                For Each edit In {(types(0), "tipo" & types(0) & "@example.com"), (types(1), "tipo" & types(1) & "@example.com"), (types(0), "no es correo")}
                    list.ListadoGridView.FocusedRowHandle = Rows(list.ListadoGridView).Single(Function(h) CInt(list.ListadoGridView.GetRowCellValue(h, "OperationType")) = edit.Item1)
                    sender = edit.Item2
                    list.EditarBarButtonItem.PerformClick()
                Next
            End Sub,
            Sub(editor)
                Dim mail As eBook.Forms.xFrmMailTemplate = CType(editor, eBook.Forms.xFrmMailTemplate)
                mail.SenderEmailAddress = sender
                mail.Subject = "Asunto de " & sender
                Member(Of BarItem)(mail, "SaveBarButtonItem").PerformClick()
                ' A refused sender keeps the screen open (and its address checked on leaving): it is left unsaved.
                If mail.Visible Then mail.SenderEmailAddress = "otro@example.com"
            End Sub)
        Assert.Contains("La dirección de correo del remitente no es válida.", seen.Select(Function(m) m.Substring(m.IndexOf(": ") + 2)))
        Dim saved As List(Of EntityObjects.CLS_MailTemplateInfo) = New CLS_MailTemplateBAL().GetMailTemplates().Where(Function(t) types.Contains(t.OperationType)).ToList()
        Assert.Equal(types.Select(Function(t) "tipo" & t & "@example.com:Asunto de tipo" & t & "@example.com"), saved.Select(Function(t) t.EmailSender & ":" & t.Subject))
    End Sub

    ''' <summary>
    ''' The initial set-up assistant (ValidaNET's) opens the screen of each step in turn, where a branch and a
    ''' series of its own are saved; the ReciboNET one ends on ReciboNET's settings.
    ''' </summary>
    <Fact>
    Public Sub AssistantsOpenTheScreenOfEachStep()
        Dim steps As New List(Of String)
        Use(Of xFEC670012)("AsistConfigInicialValidanetBButtonItm",
            Sub(wizard)
                For i As Integer = 1 To 6
                    CType(wizard.WizardControl.Controls.Find("NextButton", True).Single(), Button).PerformClick()
                Next
            End Sub,
            Sub(screen)
                Dim editor As BookEditorForm = CType(screen, BookEditorForm)
                steps.Add(editor.BookKey)
                If editor.BookKey = "eFact_Sucursales" Then SaveNew(editor, "Nombre", "Sucursal " & Tag)
                If editor.BookKey = "eFact_Folios" Then SaveNew(editor, "Rfc", "AAA010101AAA", "Serie", Tag, "FirstFolio", 1, "LastFolio", 100)
            End Sub)
        Assert.Equal({"eFact_CompanyInfo", "eFact_Sucursales", "eFact_Certificados", "eFact_Folios", "eFact_GeneralConfig"}, steps)
        Assert.Contains("Sucursal " & Tag, Values("eFact_Sucursales", "Nombre"))
        Assert.Equal(100L, New CLS_SerieBAL().GetSeriesBySerie(Tag).LastFolio)

        Call New LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_GeneralConfigBAL().UpdateParams()
        steps.Clear()
        Use(Of xFEC670012)("AsistConfigInicialRecibonetBButtonItm",
            Sub(wizard) wizard.WizardControl.SelectedPage = wizard.WizardControl.Pages(5),
            Sub(screen) steps.Add(CType(screen, BookEditorForm).BookKey))
        Assert.Equal({"RECIBOGENERALCONFIG"}, steps)
    End Sub

End Class
