Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures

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
        ''' which sets ExistParam; a parameter that exists names the MOD_General routine that takes
        ''' the start-up arguments, which reads URLDOC= and the further arguments from them.
        ''' </summary>
        Private Sub CheckAndPerformAppParams(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
            MOD_General.GetParametrosDalvatix(AppParams, ExistParam)
            If Not ExistParam Then Exit Sub

            Select Case AppParams
                Case "PerformMenuCompaniaClick"
                    MOD_General.PerformMenuCompaniaClick(e)
                Case "PerformMenuAlmacenClick"
                    MOD_General.PerformMenuAlmacenClick(e)
                Case "PerformMenuTipoOperacionClick"
                    MOD_General.PerformMenuTipoOperacionClick(e)
                Case "PerformMenuSucursalesClick"
                    MOD_General.PerformMenuSucursalesClick(e)
                Case "PerformMenuCertificadoClick"
                    MOD_General.PerformMenuCertificadoClick(Nothing, e)
                Case "PerformMenuDocRelacionClick"
                    MOD_General.PerformMenuDocRelacionClick(Nothing, e)
                Case "PerformMenuCorreoTemplateClick"
                    MOD_General.PerformMenuCorreoTemplateClick(Nothing, e)
                Case "PerformValidaContraSATClick"
                    MOD_General.PerformValidaContraSATClick(e)
            End Select
        End Sub

    End Class

End Namespace
