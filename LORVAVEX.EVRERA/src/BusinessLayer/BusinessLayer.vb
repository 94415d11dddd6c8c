Namespace BusinessLayer

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.
    ''' </summary>
    Public Class CLS_Excel
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel
    End Class

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.
    ''' </summary>
    Public Class CLS_Email
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_Email
    End Class

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess.
    ''' </summary>
    Public Class CLS_FileAccess
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess
    End Class

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_EventLog.
    ''' </summary>
    Public Class CLS_EventLog
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_EventLog
    End Class

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.
    ''' </summary>
    Public Class CLS_DateTime
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime
    End Class

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_RegEx.
    ''' </summary>
    Public Class CLS_RegEx
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_RegEx
    End Class

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_FTP.
    ''' </summary>
    Public Class CLS_FTP
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_FTP
    End Class

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.BusinessLayer.CLS_Xml.
    ''' </summary>
    Public Class CLS_Xml
        Inherits Global.LORVAVEX.PROCNASA.BusinessLayer.CLS_Xml
    End Class

End Namespace
