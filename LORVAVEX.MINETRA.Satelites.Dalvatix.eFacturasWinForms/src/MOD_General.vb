''' <summary>
''' Settings of the invoicing screens (this module, not the program's MOD_General).
''' </summary>
Module MOD_General

    ''' <summary>
    ''' TempDirectory: the folder where the screens write their working files (the embedded
    ''' schemas), under the system's temporary folder.
    ''' </summary>
    Public gSystemConfig As New CLS_SystemConfig

End Module

''' <summary>
''' The settings object of MOD_General.gSystemConfig.
''' </summary>
Public Class CLS_SystemConfig
    Public Property TempDirectory As String = IO.Path.Combine(IO.Path.GetTempPath(), "eFacturas")
End Class
