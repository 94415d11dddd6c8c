Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace My

    Partial Class MyApplication

        ''' <summary>
        ''' Hands the libraries what only the program has: the client of the licence web service,
        ''' this program's SOAP client, whose address is My.Settings.eFacturas_mx_com_minetra_www_Service.
        ''' </summary>
        Private Sub SetInitialParamters()
            CLS_LicenseServiceProxy.ServiceFactory = Function() New mx.com.minetra.www.Service()
        End Sub

    End Class

End Namespace
