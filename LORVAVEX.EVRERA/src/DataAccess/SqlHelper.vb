Namespace DataAccess

    ''' <summary>
    ''' The EVRERA name of LORVAVEX.PROCNASA.DataAccess.SqlHelper.
    ''' </summary>
    Public Class SqlHelper
        Inherits Global.LORVAVEX.PROCNASA.DataAccess.SqlHelper
    End Class

End Namespace
