Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.PROCNASA

''' <summary>
''' 007's smaller screens: the SAT seals/folios schedule (xFEC720010), the export of the parameters
''' in use (xFEC790010), the XML editor (xFEP130010), the FTP test screen (xPruebasFTP) and the
''' tools bar (XtraMinetraToolBar).
''' </summary>
<Collection("GUI")>
Public Class ToolScreensTests
    Inherits ScreenTest

    ''' <summary>
    ''' T. Actualización de Sellos y Folios del SAT: the time opens locked; Edit unlocks it, Accept
    ''' records it and locks it again.
    ''' </summary>
    <Fact>
    Public Sub VerificationTimeIsEditedAndRecorded()
        Dim states As New List(Of Boolean)
        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "AcualizacionSellosFoliosSATBButtonItm").PerformClick,
            look:=Sub(screen)
                      Dim hour As TimeEdit = Member(Of TimeEdit)(screen, "hourTimeEdit")
                      states.Add(hour.Enabled)
                      Member(Of BarItem)(screen, "editBarLargeButtonItem").PerformClick()
                      states.Add(hour.Enabled)
                      hour.Time = New Date(2014, 5, 10, 7, 30, 0)
                      Member(Of BarItem)(screen, "acceptBarLargeButtonItem").PerformClick()
                      states.Add(hour.Enabled)
                      states.Add(Member(Of BarItem)(screen, "editBarLargeButtonItem").Enabled)
                  End Sub)
        Assert.Equal({False, True, False, True}, states)
        Assert.Contains("Información: Hora de verificación grabada.", said)
    End Sub

    ''' <summary>
    ''' Parameters in use, exported to Excel: the workbook holds the program's parameters, whatever the
    ''' case of the extension typed.
    ''' </summary>
    <Fact>
    Public Sub ParametersAreExportedToExcel()
        For Each file As String In {IO.Path.Combine(Folder, "parametros.xlsx"), IO.Path.Combine(Folder, "mayusculas.XLSX")}
            Answering(AddressOf Member(Of BarItem)(Main, "ParametrosUsoBarButtonItem").PerformClick, {file},
                      look:=Sub(screen) Member(Of BarItem)(screen, "ExportToExelBarButtonItem").PerformClick())
            Dim sheet As DataTable = BusinessLayer.CLS_Excel.GetExcelData(file).Tables(0)
            Assert.Contains(sheet.Rows.Cast(Of DataRow)(), Function(r) r.ItemArray.Any(Function(v) v.ToString() = "login"))
        Next
    End Sub

    ''' <summary>
    ''' A file name whose extension is no export format: nothing is written and the user is told so, and
    ''' not that the export finished.
    ''' </summary>
    <Fact>
    Public Sub ExportToAnotherExtensionWritesNothing()
        Dim file As String = IO.Path.Combine(Folder, "parametros.txt")
        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "ParametrosUsoBarButtonItem").PerformClick, {file},
                                                look:=Sub(screen) Member(Of BarItem)(screen, "ExportToExelBarButtonItem").PerformClick())
        Assert.False(IO.File.Exists(file))
        Assert.Contains(said, Function(m) m.StartsWith("Error!: El archivo no se pudo guardar."))
        Assert.DoesNotContain("Exportación: Exportación Terminada", said)
    End Sub

    ''' <summary>
    ''' The XML editor: Accept gives OK and the XML it was handed; Exit gives Cancel.
    ''' </summary>
    <Fact>
    Public Sub XmlEditorAcceptsOrLeaves()
        Dim xml As String = "<cfdi:Comprobante Serie=""" & Tag & """ />"
        For Each button As String In {"AcceptBarLargeButtonItem", "ExitBarLargeButtonItem"}
            Using editor As New xFEP130010 With {.XMLData = xml}
                Dim result As DialogResult
                Answering(Sub() result = editor.ShowDialog(Main), look:=Sub(screen) Member(Of BarItem)(screen, button).PerformClick())
                Assert.Equal(If(button.StartsWith("Accept"), DialogResult.OK, DialogResult.Cancel), result)
                Assert.Equal(xml, editor.XMLData)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' The FTP test screen: on opening it downloads the test file and the SAT's seal and folio lists
    ''' from the FTP server of the settings (PruebasFtpUrl, SatCertificatesUrl,
    ''' SatFoliosUrl); Leer TXT shows the seals, Buscar texto finds the RFC.
    ''' </summary>
    <Fact>
    Public Sub FtpTestScreenDownloadsAndSearchesTheSealList()
        Dim ftp As String = Environment.GetEnvironmentVariable("SAT_FTP_DIR")
        Dim sat As String = IO.Path.Combine(ftp, "agti_servicio_ftp", "verifica_comprobante_ftp")
        IO.Directory.CreateDirectory(IO.Path.Combine(ftp, "Dalvatix"))
        IO.File.WriteAllText(IO.Path.Combine(ftp, "Dalvatix", "facturaPDF.xml"), "<prueba />")
        IO.File.WriteAllText(IO.Path.Combine(sat, "CSD.txt"), Tag & "|2014-01-01|2030-01-01|BBB020202BBB|A" & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(sat, "foliosCFD.txt"), "BBB020202BBB|4321|2014|" & Tag & "|1|100" & vbLf)
        ' The screen's folder, which must exist: under Mono (MONO_IOMAP) C:\respaldoSQLpruebas\x is the
        ' relative path C:/respaldoSQLpruebas/x.
        Dim backups As String = IO.Path.GetFullPath("C:/respaldoSQLpruebas")
        IO.Directory.CreateDirectory(backups)
        Dim screen As New xPruebasFTP
        Try
            Dim said As List(Of String) = Answering(AddressOf screen.Show)
            Assert.Equal({": Descargué del FTP LORVAVEX correctamente.", ": Descargué SELLOS del FTP SAT correctamente.", ": Descargué FOLIOS del FTP SAT correctamente."}, said)
            Assert.Equal("<prueba />", IO.File.ReadAllText("C:\respaldoSQLpruebas\pruebaFtp.xml"))
            Click(screen, "ValidateBarLargeButtonItem")
            Assert.Contains(Tag, Member(Of RichTextBox)(screen, "RichTextBox1").Text)
            Assert.Equal({": El texto a buscar:  BBB020202BBB se encuentra en al posición " & (Tag.Length + 23)}, Click(screen, "BackUpBarLargeButtonItem"))
        Finally
            screen.Dispose()
            IO.Directory.Delete(IO.Path.GetDirectoryName(backups), True)
        End Try
    End Sub

    ''' <summary>
    ''' A new user of the users' table, signed in; gives its login (password "vieja").
    ''' </summary>
    Private Function SignedInUser() As String
        Dim login As String = "tb" & Tag
        Dim estuder As String = [GLOBAL].CONFIG.EstuderConnectionString
        DataAccess.SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO dbUsuarios (Login, Password, Nombre) VALUES ('{0}', 'vieja', 'Usuario {0}')", login), estuder)
        Dim id As Integer = CInt(DataAccess.SqlHelper.ExecuteScalar(String.Format("SELECT ID FROM dbUsuarios WHERE Login = '{0}'", login), estuder))
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = id, .Login = login, .Nombre = "Usuario " & login, .Password = "vieja"}
        Return login
    End Function

    ''' <summary>
    ''' The tools bar on a window, as a screen holds it.
    ''' </summary>
    Private Function ToolBar(ByVal host As Form) As XtraMinetraToolBar
        Dim bar As New XtraMinetraToolBar With {.Dock = DockStyle.Left}
        host.Controls.Add(bar)
        host.Show()
        Return bar
    End Function

    ''' <summary>
    ''' Cambio de Contraseña: the signed-in user's password is changed after the current one is given.
    ''' </summary>
    <Fact>
    Public Sub ToolBarChangesTheSignedInUsersPassword()
        Dim login As String = SignedInUser()
        Using host As New Form
            Answering(AddressOf Member(Of BarItem)(ToolBar(host), "bbtnPassword").PerformClick,
                look:=Sub(dialog)
                          Member(Of TextBox)(dialog, "ActualTextBox").Text = "vieja"
                          Member(Of TextBox)(dialog, "NuevaTextBox").Text = "nueva"
                          Member(Of TextBox)(dialog, "ConfirmarTextBox").Text = "nueva"
                          Member(Of Button)(dialog, "AceptarButton").PerformClick()
                      End Sub)
        End Using
        Assert.True(Classes.CLS_USUARIO.ExistUsuario_(login, "nueva"))
        Assert.False(Classes.CLS_USUARIO.ExistUsuario_(login, "vieja"))
    End Sub

    ''' <summary>
    ''' Correo, Calculadora and Calendario open their windows; the mail one lists the user's messages.
    ''' </summary>
    <Fact>
    Public Sub ToolBarOpensMessagesCalculatorAndCalendar()
        SignedInUser()
        DataAccess.SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO dbABCPMensajes (SenderId, SenderName, DestinationId, InitialDate, Asunto, HTMLField) VALUES (1, 'Sistema', {0}, '20140510', 'Aviso {1}', 'Texto')",
                                                           [GLOBAL].gUsuario.ID, Tag), [GLOBAL].CONFIG.EstuderConnectionString)
        Using host As New Form
            Dim bar As XtraMinetraToolBar = ToolBar(host)
            For Each item As String In {"bbtnCorreo", "bbtnCalculadora", "bbtnCalendario"}
                Member(Of BarItem)(bar, item).PerformClick()
            Next
            Dim opened As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Namespace = "LORVAVEX.PROCNASA.Forms").ToArray()
            Try
                Assert.Equal({"xFrmCalculadora", "xFrmCalendario", "xFrmMensajes"}, opened.Select(Function(f) f.GetType().Name).OrderBy(Function(n) n))
                Dim grid As DataGridView = Member(Of DataGridView)(opened.Single(Function(f) f.GetType().Name = "xFrmMensajes"), "MensajesGrid")
                Assert.Equal("Aviso " & Tag, CType(grid.DataSource, DataTable).Rows(0)("Asunto"))
            Finally
                For Each f As Form In opened
                    f.Close()
                Next
            End Try
        End Using
    End Sub

End Class
