Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.WinForms

''' <summary>
''' The program started as the modules' menus start it (eFacturas.exe login password code URLDOC=…).
''' Its start-up hands the code to CheckAndPerformAppParams once the licence is accepted; the stand-in
''' refuses it, so the tests call that routine as the start does.
''' </summary>
<Collection("GUI")>
Public Class StartParametersTests
    Inherits ScreenTest

    Private Const Help As String = "http://127.0.0.1/ayuda"

    ''' <summary>
    ''' Runs CheckAndPerformAppParams with the arguments "prueba prueba code URLDOC=Help"; each window it
    ''' opens is handed to Look and closed. Gives the program (My.MyApplication).
    ''' </summary>
    Private Function Start(ByVal code As String, ByVal look As Action(Of Form)) As Object
        Dim program As Object = Activator.CreateInstance(GetType(xFEM100011).Assembly.GetType("LORVAVEX.MINETRA.Satelites.Dalvatix.My.MyApplication"), True)
        Dim arguments As New ApplicationServices.StartupEventArgs(New ReadOnlyCollection(Of String)({"prueba", "prueba", code, "URLDOC=" & Help}))
        program.GetType().GetField("AppParams").SetValue(program, code)
        Answering(Sub() program.GetType().GetMethod("CheckAndPerformAppParams", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(program, {arguments}), look:=look)
        Return program
    End Function

    Private Shared Function Listed(ByVal program As Object) As Boolean
        Return CBool(program.GetType().GetField("ExistParam").GetValue(program))
    End Function

    ''' <summary>
    ''' The codes of ReciboNET's menu reach what the ribbon items of the same code open: certificates (AD),
    ''' series (AE) and mail templates (AF) with the help address of URLDOC=, and the invoices pending to
    ''' send (CCA) through the ribbon item itself, in the main form.
    ''' </summary>
    <Fact>
    Public Sub ModuleMenuCodesOpenTheScreensOfTheirRibbonItems()
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim windows As New List(Of Form)
        For Each code As String In {"AD", "AE", "AF"}
            Assert.True(Listed(Start(code, AddressOf windows.Add)), code)
        Next
        Assert.Equal(Help, CType(windows(0), eFacturasWinForms.xFEC230011).UrlDocumentation)
        Dim series As eBook.xEBC110014 = CType(windows(1), eBook.xEBC110014)
        Assert.Equal(New CLS_Book().GetId("eFact_Folios"), series.BookId)
        Assert.Equal(Help, series.UrlDocumentation)
        Assert.Equal(Help, CType(windows(2), eFacturasWinForms.xFEC220012).UrlDocumentation)

        Dim main As Form = CType(GetType(ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).
            GetValue(Start("CCA", AddressOf windows.Add)), Form)
        Try
            Assert.IsType(Of xFEM100011)(main)
            Assert.Equal({GetType(xFEC510010)}, main.MdiChildren.Select(Function(f) f.GetType()))
        Finally
            main?.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A code that is not among the parameters opens nothing.
    ''' </summary>
    <Fact>
    Public Sub UnknownCodeRunsNothing()
        Dim windows As New List(Of Form)
        Assert.False(Listed(Start("ZZ9", AddressOf windows.Add)))
        Assert.Empty(windows)
    End Sub

End Class
