''' <summary>
''' Process-wide state of the base library: the program's settings (CONFIG) and the signed-in user
''' (gUsuario). Both start as Nothing; the program fills CONFIG at start (CLS_Config99.Read) and
''' gUsuario at sign-in (Funciones.login_ or the command line). LORVAVEX.EVRERA.GLOBAL reads and
''' writes these same two fields.
''' </summary>
Public Module [GLOBAL]

    Public CONFIG As BusinessLayer.CLS_Config99

    Public gUsuario As Classes.CLS_USUARIO

End Module
