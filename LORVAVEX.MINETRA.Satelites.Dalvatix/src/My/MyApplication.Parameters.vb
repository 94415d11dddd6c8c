Imports System.Text.RegularExpressions
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms

Namespace My

    Partial Class MyApplication

        ''' <summary>
        ''' Hands the libraries what only the program has: the client of the licence web service,
        ''' this program's SOAP client, whose address is My.Settings.eFacturas_mx_com_minetra_www_Service,
        ''' and its module (CLS_eFacturacion), whose books CLS_Project.VerifyProjectDatabases verifies.
        ''' </summary>
        Private Sub SetInitialParamters()
            CLS_LicenseServiceProxy.ServiceFactory = Function() New mx.com.minetra.www.Service()
            If CLS_Project.AssemblyStructures.Count = 0 Then CLS_Project.AssemblyStructures.Add(Function() New CLS_eFacturacion())
        End Sub

        ''' <summary>
        ''' Runs what the third command-line argument (AppParams) asks for. It is looked up among the
        ''' program's parameters (My.Resources.ParametrosDalvatix, through GetParametrosDalvatix),
        ''' which sets ExistParam: the codes that the modules' menus pass and the main ribbon's
        ''' captions show in brackets. The screens that read the start-up arguments (URLDOC= and the
        ''' further arguments) get them through their routine; for any other code the main form is
        ''' made (the one the start shows next) and its ribbon item whose caption carries the code is
        ''' clicked, so it runs what that item runs.
        ''' </summary>
        Private Sub CheckAndPerformAppParams(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
            MOD_General.GetParametrosDalvatix(AppParams, ExistParam)
            If Not ExistParam Then Exit Sub

            Select Case AppParams
                Case "AA"
                    MOD_General.PerformMenuCompaniaClick(e)
                Case "AB"
                    MOD_General.PerformMenuTipoOperacionClick(e)
                Case "AC"
                    MOD_General.PerformMenuSucursalesClick(e)
                Case "ACC"
                    MOD_General.PerformMenuAlmacenClick(e)
                Case "AD"
                    MOD_General.PerformMenuCertificadoClick(Nothing, e)
                Case "AE"
                    ModGlobal.PerformMenuSeriesClick(Nothing, e)
                Case "AE3"
                    ModGlobal.PerformMenuFoliosClick(Nothing, e)
                Case "AF"
                    MOD_General.PerformMenuCorreoTemplateClick(Nothing, e)
                Case "PerformMenuDocRelacionClick"
                    MOD_General.PerformMenuDocRelacionClick(Nothing, e)
                Case "PerformValidaContraSATClick"
                    MOD_General.PerformValidaContraSATClick(e)
                Case Else
                    OnCreateMainForm()
                    Dim item As BarItem = RibbonItem(CType(MainForm, xFEM100011), AppParams)
                    If item IsNot Nothing Then item.PerformClick()
            End Select
        End Sub

        ''' <summary>
        ''' The item of the main form's ribbon with a link whose caption ends with the code in
        ''' brackets, alone or among others ("B. Pendientes Emitir [CB, 50]"); Nothing when none has.
        ''' </summary>
        Private Shared Function RibbonItem(ByVal main As xFEM100011, ByVal code As String) As BarItem
            Return main.RibbonControl.Items.FirstOrDefault(
                Function(item) item.Links.Any(
                    Function(link) Regex.Match(link.Caption, "\[([^\]]*)\]\s*$").Groups(1).Value.Split(","c).Any(Function(c) c.Trim() = code)))
        End Function

    End Class

End Namespace
