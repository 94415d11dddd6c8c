Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms

''' <summary>
''' The example of a caller of 008's screens (examples/Pantallas).
''' </summary>
<Collection("GUI")>
Public Class PantallasExampleTests

    ''' <summary>
    ''' The screen named on the command line is made as its caller makes it; an unknown screen, subset or
    ''' kind of process gives none.
    ''' </summary>
    <Fact>
    Public Sub MakesTheNamedScreenAndNoneForAMistake()
        SignIn()
        Using agenda As Form = Pantallas.Program.Pantalla({"agenda"})
            Assert.IsType(Of xSCC130011)(agenda)
        End Using
        Using admin As xEBC570011 = CType(Pantallas.Program.Pantalla({"plantillas"}), xEBC570011)
            Assert.Null(admin.ProgramSec)
        End Using
        Using builder As xEBC760010 = CType(Pantallas.Program.Pantalla({"parametros", "report"}), xEBC760010)
            Assert.Equal(CLS_OptionTypeInfo.eMinetraElement.Report, builder.OptionType)
            Assert.NotNull(builder.ProcessInfo)
        End Using
        Assert.Null(Pantallas.Program.Pantalla({"plantilla", "NoExiste"}))
        Assert.Null(Pantallas.Program.Pantalla({"parametros", "nada"}))
        Assert.Null(Pantallas.Program.Pantalla({"correo"}))
    End Sub

    ''' <summary>
    ''' Run as a user runs it, signing in at its dialog: "plantillas" of a subset lists the subset's
    ''' templates, "plantilla" lists them too and writes the one chosen with Seleccionar.
    ''' </summary>
    <Fact>
    Public Sub ListsTheSubsetsTemplatesAndWritesTheOneChosen()
        SignIn()
        Dim code As String = "SubSet-Pantallas" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim subset As Integer = New CLS_SubSet().Save(New CLS_SubsetInfo With {.Code = code, .Title = code})
        For Each name As String In {"Primera ", "Segunda "}
            Call New CLS_EmailTemplate().Save(New CLS_EmailTemplateInfo With {.Name = name & code, .ProgramSec = "UserCode", .IdSec = subset, .Subject = name})
        Next
        Dim listed, offered As String()
        Run({"plantillas", code}, Sub(screen)
                                      listed = Names(screen)
                                      screen.Close()
                                  End Sub)
        Dim written As String = Run({"plantilla", code}, Sub(screen)
                                                            offered = Names(screen)
                                                            If offered.Length = 0 Then screen.Close() : Exit Sub
                                                            Member(Of GridView)(screen, "TemplateGridView").FocusedRowHandle = Array.IndexOf(offered, "Segunda " & code)
                                                            Member(Of BarItem)(screen, "selectBarButtonItem").PerformClick()
                                                        End Sub)
        Assert.Equal({"Primera " & code, "Segunda " & code}, listed)
        Assert.Equal(listed, offered)
        Assert.Contains("Plantilla elegida: Segunda " & code, written)
    End Sub

    Private Shared Function Names(ByVal screen As Form) As String()
        Dim grid As GridView = Member(Of GridView)(screen, "TemplateGridView")
        Return Enumerable.Range(0, grid.RowCount).Select(Function(i) CStr(grid.GetRowCellValue(i, "Name"))).ToArray()
    End Function

    ''' <summary>
    ''' Runs the example with those arguments, signing in as the sample user and handing the screen it
    ''' opens to answer; what it writes.
    ''' </summary>
    Private Shared Function Run(ByVal args As String(), ByVal answer As Action(Of Form)) As String
        Dim console As IO.TextWriter = System.Console.Out, culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim written As New IO.StringWriter
        System.Console.SetOut(written)
        Try
            WithDialogs(Sub() Assert.Equal(0, Pantallas.Program.Main(args)),
                Sub(dialog)
                    If TypeOf dialog Is LORVAVEX.PROCNASA.Forms.xFrmLogin Then
                        dialog.Controls.Find("LoginTextBox", True)(0).Text = "prueba"
                        dialog.Controls.Find("PasswordTextBox", True)(0).Text = "prueba"
                        CType(dialog.Controls.Find("AceptarButton", True)(0), Button).PerformClick()
                    Else
                        answer(dialog)
                    End If
                End Sub)
        Finally
            System.Console.SetOut(console)
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Return written.ToString()
    End Function

End Class
