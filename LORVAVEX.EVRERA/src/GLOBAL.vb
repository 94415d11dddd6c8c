''' <summary>
''' The EVRERA name of the process-wide state: both members read and write
''' LORVAVEX.PROCNASA.GLOBAL, so there is one CONFIG and one signed-in user.
''' </summary>
Public Module [GLOBAL]

    Public Property CONFIG As Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99
        Get
            Return Global.LORVAVEX.PROCNASA.GLOBAL.CONFIG
        End Get
        Set(ByVal value As Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99)
            Global.LORVAVEX.PROCNASA.GLOBAL.CONFIG = value
        End Set
    End Property

    Public Property gUsuario As Global.LORVAVEX.PROCNASA.Classes.CLS_USUARIO
        Get
            Return Global.LORVAVEX.PROCNASA.GLOBAL.gUsuario
        End Get
        Set(ByVal value As Global.LORVAVEX.PROCNASA.Classes.CLS_USUARIO)
            Global.LORVAVEX.PROCNASA.GLOBAL.gUsuario = value
        End Set
    End Property

End Module
