Namespace BusinessLayer

    ''' <summary>
    ''' The settings of the text-file interface (GLOBAL.gSystemConfig), which the program that runs
    ''' the interface fills: the folder it reads (InputDirectory), the folder of its results
    ''' (OutputDirectory), the encoding of the files (0 the system's ANSI code page, 1 ASCII, 2 UTF-7,
    ''' 3 UTF-8), the prefix of the branches (SucursalPrefix) and the message added to every invoice
    ''' (MessageToClient).
    ''' </summary>
    Public Class CLS_SystemConfig

        Public Property InputDirectory As String = ""
        Public Property OutputDirectory As String = ""
        Public Property Encoding As Integer
        Public Property SucursalPrefix As String = ""
        Public Property MessageToClient As String = ""

    End Class

End Namespace
