''' <summary>
''' The EVRERA name of LORVAVEX.PROCNASA.Funciones.
''' </summary>
Public Class Funciones
    Inherits Global.LORVAVEX.PROCNASA.Funciones
End Class
