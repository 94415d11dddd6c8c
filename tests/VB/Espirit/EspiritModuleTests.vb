Imports LORVAVEX.ESPIRIT.Layers.BAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' 005: the Espirit module installed as the launcher installs it (examples/Launcher).
''' </summary>
<Collection("Dalvatix")>
Public Class EspiritModuleTests

    ''' <summary>
    ''' Installing the module builds the Espirit menu once: its twelve top folders, the options that
    ''' run Espirit's programs with the user's credentials and those that open Espirit's catalogue books.
    ''' </summary>
    <Fact>
    Public Sub InstallingTheModuleBuildsTheEspiritMenuOnce()
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "prueba"}
        Dim estuder As String = [GLOBAL].CONFIG.EstuderConnectionString
        ' A catalogue book of the Espirit product, which its menu opens.
        Dim template As New CLS_Template With {.Description = "cuotas imss"}
        template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Porcentaje", .FieldType = "NUMERO", .SectionType = "E"c, .Description = "Porcentaje"})
        Dim result As Boolean
        Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("Espirit", New CLS_BookInfo With {.Name = "cuotas imss", .Description = "Cuotas IMSS"}, "Cuotas IMSS", template), result)
        Dim modulo As New CLS_CHKEspiritBAL

        Assert.Equal("Espirit", modulo.GetAssemblyName())
        Assert.Equal(0, modulo.ExecuteAssemblyBookStructure())

        Dim top As List(Of CLS_MenuInfo) = New CLS_MENU().FindBy(New CLS_MenuInfo With {.ParentId = 0, .ProgramCode = "Espirit"})
        Assert.Equal({"Configuración", "Control Presencia", "Admon. de Personal"}, top.Take(3).Select(Function(m) m.OptionName))
        Assert.Equal(12, top.Count)
        Dim grupo As DataRow = SqlHelper.ExecuteDatatable("SELECT * FROM dbMenu WHERE OptionName = 'Grupo Empresarial' AND ProgramCode = 'Espirit'", estuder).Rows(0)
        Assert.Equal({"EXE", "CAPTURAS.exe", "&USR &PASS 76"}, {grupo("Kind"), grupo("Executable"), grupo("Arguments")})
        Assert.NotEmpty(CType(grupo("Icon"), Byte()))
        Assert.Equal(New CLS_Book().GetId("cuotas imss"), CInt(SqlHelper.ExecuteScalar("SELECT TargetId FROM dbMenu WHERE OptionName = 'Porcentajes de Pagos' AND Kind = 'BOOK'", estuder)))
        Dim count As Integer = CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM dbMenu WHERE ProgramCode = 'Espirit'", estuder))

        modulo.ExecuteAssemblyBookStructure()

        Assert.Equal(count, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM dbMenu WHERE ProgramCode = 'Espirit'", estuder)))
    End Sub

End Class
