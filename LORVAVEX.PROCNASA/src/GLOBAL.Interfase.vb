Partial Public Module [GLOBAL]

    ''' <summary>
    ''' The text-file interface's settings; Nothing until the program that runs the interface sets them.
    ''' </summary>
    Public gSystemConfig As BusinessLayer.CLS_SystemConfig

End Module
