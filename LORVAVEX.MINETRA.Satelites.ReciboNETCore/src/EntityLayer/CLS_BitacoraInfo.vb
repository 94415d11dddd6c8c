Namespace EntityLayer

    ''' <summary>
    ''' An entry of the import log: one imported file (or XML batch) and what became of its rows.
    ''' </summary>
    Public Class CLS_BitacoraInfo
        Public Property Id As Integer
        Public Property NombreArchivo As String
        Public Property Descripcion As String
        Public Property FechaImportacion As Date
        Public Property FechaGeneracion As Date
        Public Property NumRegistros As Integer
        Public Property NumRecibos As Integer
        Public Property NumRecinosGenerados As Integer
        Public Property Completo As Boolean
        Public Property HasError As Boolean
    End Class

End Namespace
