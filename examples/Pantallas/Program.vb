Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.PROCNASA

''' <summary>
''' Example of what a program that uses 008's shared screens (which no program here opens) does: it reads
''' the settings as the program does, signs in with the sign-in dialog, opens the screen named on the
''' command line as its caller would and writes what the screen hands back:
'''   agenda                     the agenda xSCC130011 (activities are edited in xSCC140012)
'''   plantillas [subconjunto]   the mail templates' administration xEBC570011 (of the subset, else all)
'''   plantilla [subconjunto]    the template picker xEBC580011; writes the template chosen
'''   parametros tipo            the parameter builder xEBC760010 for a process of that kind; writes them
''' </summary>
Public Module Program

    Const Uso As String = "Uso: Pantallas.exe agenda | plantillas [subconjunto] | plantilla [subconjunto] | parametros <tipo de proceso>"

    <STAThread>
    Function Main(ByVal args As String()) As Integer
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO
        If Not Funciones.login_([GLOBAL].gUsuario) Then Return 1
        Dim screen As Form = Pantalla(args)
        If screen Is Nothing Then Return 1
        Using screen
            screen.ShowDialog()
            If TypeOf screen Is xEBC580011 Then
                Dim chosen As CLS_EmailTemplateInfo = CType(screen, xEBC580011).EmailTemplate
                Console.WriteLine("Plantilla elegida: " & If(chosen Is Nothing, "(ninguna)", chosen.Name))
            ElseIf TypeOf screen Is xEBC760010 Then
                Console.WriteLine("Parámetros: " & CType(screen, xEBC760010).ProcessInfo.MinetraParameters)
            End If
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' The screen that args name, set up as its caller sets it up; Nothing (said on the console) for a
    ''' screen, subset or kind of process that does not exist.
    ''' </summary>
    Function Pantalla(ByVal args As String()) As Form
        Dim argument As String = If(args.Length > 1, args(1), "")
        Select Case If(args.Length > 0, args(0), "")
            Case "agenda"
                Return New xSCC130011
            Case "plantillas", "plantilla"
                ' A subset's templates are those of its UserCode section; without a subset, all of them.
                Dim programSec As String = Nothing
                Dim idSec As Integer = 0
                If argument <> "" Then
                    Dim subset As CLS_SubsetInfo = New CLS_SubSet().GetSubSetConfiguration(argument)
                    If subset Is Nothing Then
                        Console.Error.WriteLine("No existe el subconjunto [" & argument & "].")
                        Return Nothing
                    End If
                    programSec = CLS_EmailTemplateInfo.MailTypes.UserCode.ToString()
                    idSec = subset.Id
                End If
                If args(0) = "plantillas" Then Return New xEBC570011 With {.ProgramSec = programSec, .IdSec = idSec}
                Return New xEBC580011 With {.ProgramSec = programSec, .IdSec = idSec}
            Case "parametros"
                Dim kind As CLS_OptionTypeInfo.eMinetraElement
                If Not [Enum].TryParse(argument, True, kind) Then
                    Console.Error.WriteLine("Tipo de proceso desconocido [" & argument & "]: " & String.Join(", ", [Enum].GetNames(GetType(CLS_OptionTypeInfo.eMinetraElement))))
                    Return Nothing
                End If
                Return New xEBC760010 With {.OptionType = kind, .ProcessInfo = New CLS_ButtonInfo}
        End Select
        Console.Error.WriteLine(Uso)
        Return Nothing
    End Function

End Module
