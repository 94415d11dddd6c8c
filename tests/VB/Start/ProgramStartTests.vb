Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' The program as the start command runs it (mono eFacturas.exe in its folder, with the settings the
''' scripts write), driven from outside through the X display with xdotool: End and Application.Exit
''' end the process, so it cannot run inside the test host.
''' </summary>
<Collection("GUI")>
Public Class ProgramStartTests

    ''' <summary>
    ''' The windows on the display before the program starts (the test host's own), which HasWindow
    ''' leaves out.
    ''' </summary>
    Private Shared Before As String() = {}

    ''' <summary>
    ''' Starts the program in its folder with the arguments, runs Drive on it, then expects a message
    ''' window (matching Message), confirms it and checks that the program ends.
    ''' </summary>
    Private Shared Sub Run(ByVal arguments As String, ByVal drive As Action, ByVal message As String)
        Dim folder As String = If(Environment.GetEnvironmentVariable("LORVAVEX_SETTINGS_DIR"), AppDomain.CurrentDomain.BaseDirectory)
        Before = Windows(".")
        Using program As Process = Process.Start(New ProcessStartInfo("mono", ("eFacturas.exe " & arguments).Trim()) With {.WorkingDirectory = folder, .UseShellExecute = False})
            Try
                drive()
                Assert.True(WaitFor(Function() HasWindow(message)), "no message " & message)
                Xdotool("key Return")
                Assert.True(program.WaitForExit(30000), "the program did not end after the message")
            Finally
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

    Private Shared Function Xdotool(ByVal arguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim output As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    Private Shared Function Windows(ByVal pattern As String) As String()
        Return Xdotool("search --name """ & pattern & """").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' True when the program shows a window whose name matches the pattern.
    ''' </summary>
    Private Shared Function HasWindow(ByVal pattern As String) As Boolean
        Return Windows(pattern).Except(Before).Any()
    End Function

    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do
            If condition() Then Return True
            Thread.Sleep(250)
        Loop While Now < deadline
        Return False
    End Function

    ''' <summary>
    ''' Started with no arguments: the main window with its ribbon and the sign-in dialog; the sample
    ''' user is accepted, then the licence, which the stand-in refuses, ends the program after its
    ''' message (a window with only its OK button named).
    ''' </summary>
    <Fact>
    Public Sub SignInAcceptsTheSampleUserAndTheLicenceRefusalEndsTheProgram()
        Run("", Sub()
                    Assert.True(WaitFor(Function() HasWindow("^eFacturacion$") AndAlso HasWindow("^Iniciar sesi")), "no main window with the sign-in dialog")
                    Assert.True(HasWindow("^C. Facturacion$"), "the ribbon's pages are not shown")
                    Xdotool("type --delay 30 prueba")
                    Xdotool("key Tab")
                    Xdotool("type --delay 30 prueba")
                    Xdotool("key Return")
                    Assert.True(WaitFor(Function() Not HasWindow("^Iniciar sesi")), "the sample user was not accepted")
                    Assert.True(HasWindow("^eFacturacion$"))
                End Sub, "^OK$")
    End Sub

    ''' <summary>
    ''' Signed in from the command line (login password): the licence is checked before the main
    ''' window, and its refusal ends the program.
    ''' </summary>
    <Fact>
    Public Sub CommandLineSignInMeetsTheLicenceRefusalBeforeTheMainWindow()
        Run("prueba prueba", Sub() Assert.True(WaitFor(Function() HasWindow("^OK$")) AndAlso Not HasWindow("^eFacturacion$")), "^OK$")
    End Sub

    ''' <summary>
    ''' An unknown user on the command line: "No existe el usuario" (caption Aviso), and the program ends
    ''' without its main window.
    ''' </summary>
    <Fact>
    Public Sub CommandLineWithAnUnknownUserEnds()
        Run("nadie nada", Sub() Assert.True(WaitFor(Function() HasWindow("^Aviso$")) AndAlso Not HasWindow("^eFacturacion$")), "^Aviso$")
    End Sub

End Class
