Namespace Classes

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.Classes.CLS_PERMISOS; permission objects are made of
    ''' this type so that fields of either type can hold them.
    ''' </summary>
    Public Class CLS_PERMISOS
        Inherits Global.LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    End Class

End Namespace
