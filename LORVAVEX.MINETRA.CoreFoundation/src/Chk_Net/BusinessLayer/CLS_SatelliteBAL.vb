Imports System.Globalization

Namespace Chk_Net.BusinessLayer

    ''' <summary>
    ''' Licence of the satellite programs.
    ''' </summary>
    Public Class CLS_SatelliteBAL

        ''' <summary>
        ''' True only when the licence service answers, for the licence serial key of the settings
        ''' (GLOBAL.CONFIG.SerialKey), an expiration date that is today or later. A refusal, any
        ''' other answer, a service that cannot be reached and a program that handed in no client
        ''' all give False. assemblyName names the product being checked.
        ''' </summary>
        Public Function VerifyProductExpiration(ByVal assemblyName As String) As Boolean
            Try
                Dim proxy As New CLS_LicenseServiceProxy
                proxy.LicenseServiceActive()
                Dim answer As String = proxy.VerifyLicenseExpiration(Global.LORVAVEX.PROCNASA.GLOBAL.CONFIG.SerialKey)
                Dim expiration As Date
                Return Date.TryParse(answer, CultureInfo.InvariantCulture, DateTimeStyles.None, expiration) AndAlso expiration >= Date.Today
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
