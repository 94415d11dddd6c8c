Imports System.Web.Services.Protocols
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' The base library against the stand-ins, with the settings the test script writes for this
''' machine (Lorvavex.config.xml, read as the program reads it).
''' </summary>
<Collection("GUI")>
Public Class BaseLibraryTests

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' The sign-in dialog of Funciones.login_ (as the main form calls it) stays open with a message
    ''' for a wrong password, then accepts the sample user and fills gUsuario.
    ''' </summary>
    <Fact>
    Public Sub SignInRefusesAWrongPasswordThenAcceptsTheSampleUser()
        BookFrameworkTests.ReadSettings()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO
        Dim refusal As String = Nothing
        Dim ticks As Integer = 0
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick,
                Sub()
                    ticks += 1
                    Dim dialog As Form = Application.OpenForms.OfType(Of Forms.xFrmLogin)().FirstOrDefault()
                    If dialog Is Nothing Then Exit Sub
                    If ticks > 50 Then dialog.Close() : Exit Sub
                    Find(Of TextBox)(dialog, "LoginTextBox").Text = "prueba"
                    Find(Of TextBox)(dialog, "PasswordTextBox").Text = If(refusal Is Nothing, "Prueba", "prueba")
                    Dim wasRefused As Boolean = refusal IsNot Nothing
                    Find(Of Button)(dialog, "AceptarButton").PerformClick()
                    If Not wasRefused Then refusal = Find(Of Label)(dialog, "MensajeLabel").Text
                End Sub
            timer.Start()
            Assert.True(Funciones.login_([GLOBAL].gUsuario))
        End Using
        Assert.Equal("Usuario o contraseña incorrectos", refusal)
        Assert.Equal("prueba", [GLOBAL].gUsuario.Login)
        Assert.Equal("Usuario de prueba", [GLOBAL].gUsuario.Nombre)
    End Sub

    ''' <summary>
    ''' A parameterised insert through a stored procedure and the read of its row.
    ''' </summary>
    <Fact>
    Public Sub SqlHelperInsertsWithParametersAndReadsTheRowBack()
        BookFrameworkTests.ReadSettings()
        Dim cs As String = [GLOBAL].CONFIG.SystemConnectionString
        SqlHelper.ExecuteNonQuery("IF OBJECT_ID('usp_PruebaSqlHelper') IS NOT NULL DROP PROCEDURE usp_PruebaSqlHelper", cs)
        SqlHelper.ExecuteNonQuery("IF OBJECT_ID('PruebaSqlHelper') IS NOT NULL DROP TABLE PruebaSqlHelper", cs)
        SqlHelper.ExecuteNonQuery("CREATE TABLE PruebaSqlHelper (Id int IDENTITY(1,1) PRIMARY KEY, Nombre nvarchar(50), Importe decimal(18,2))", cs)
        SqlHelper.ExecuteNonQuery("CREATE PROCEDURE usp_PruebaSqlHelper @Nombre nvarchar(50), @Importe decimal(18,2) AS INSERT INTO PruebaSqlHelper (Nombre, Importe) VALUES (@Nombre, @Importe)", cs)
        Assert.True(SqlHelper.StoreProcedureExists("usp_PruebaSqlHelper"))

        SqlHelper.ExecuteStoredProcedure("usp_PruebaSqlHelper", New Collections.Hashtable From {{"@Nombre", "O'Brien Peña"}, {"@Importe", 12.5D}}, cs, 0)

        Dim table As DataTable = SqlHelper.ExecuteDatatable("SELECT Nombre, Importe FROM PruebaSqlHelper", cs)
        Assert.Equal(1, table.Rows.Count)
        Assert.Equal("O'Brien Peña", CStr(table.Rows(0)("Nombre")))
        Assert.Equal(12.5D, CDec(table.Rows(0)("Importe")))
    End Sub

    ''' <summary>
    ''' With the program's licence client handed in as My.MyApplication.SetInitialParamters does,
    ''' the licence check answers False, because the licence service stand-in refuses.
    ''' </summary>
    <Fact>
    Public Sub LicenceCheckIsRefusedByTheLicenceService()
        BookFrameworkTests.ReadSettings()
        ' The program's client on this machine's stand-in (a test host reads no program settings).
        CLS_LicenseServiceProxy.ServiceFactory = Function() New LORVAVEX.MINETRA.Satelites.Dalvatix.mx.com.minetra.www.Service() With {
            .Url = "http://127.0.0.1:" & Environment.GetEnvironmentVariable("LICENSE_PORT") & "/Service.asmx"}

        Assert.False(New CLS_SatelliteBAL().VerifyProductExpiration("eFacturas"))

        Dim proxy As New CLS_LicenseServiceProxy
        proxy.LicenseServiceActive()
        Dim refusal As SoapException = Assert.Throws(Of SoapException)(Sub() proxy.VerifyLicenseExpiration(""))
        Assert.Contains("Licencia rechazada", refusal.Message)
    End Sub

End Class
