Imports System.Windows.Forms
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

End Class
