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

    End Class

End Namespace
