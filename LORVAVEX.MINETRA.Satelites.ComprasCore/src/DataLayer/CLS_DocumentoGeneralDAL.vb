' Holds fixed string names as public constants of a partial class: a book, its header and detail
' tables, a binding, a subset and eight view titles.
Namespace DataLayer

    Partial Public Class CLS_DocumentoGeneralDAL

        ''' <summary>
        ''' The header and detail table names are this book name plus a suffix, so renaming one
        ''' should keep the other two matching.
        ''' </summary>
        Public Const BookName As String = "COM_DocumentoGeneral"
        Public Const HeaderTableName As String = "COM_DocumentoGeneralENC"
        Public Const DetailTableName As String = "COM_DocumentoGeneralDET"
        Public Const BindingName As String = "Binding-COM_DocumentoGeneral"
        Public Const SubSetName As String = "SubSet-COM_DocumentoGeneral"

        ''' <summary>
        ''' Constants are copied into every assembly that references them, so changing these texts
        ''' requires rebuilding those callers.
        ''' </summary>
        Public Const ViewNameREQ As String = "REQUISICION"
        Public Const ViewNameOC As String = "ORDEN DE COMPRA"
        Public Const ViewNameSUR As String = "DOCUMENTO DE SURTIDO"
        Public Const ViewNameRA As String = "REQUISICION A ALMACEN"
        Public Const ViewNameRC As String = "REQUISICION DE COMPRA"
        Public Const ViewNameOCS As String = "ORDEN DE COMPRA SERVICIOS"
        Public Const ViewNameOCF As String = "ORDEN DE COMPRA ACTIVO FIJO"
        Public Const ViewNameOCD As String = "ORDEN DE COMPRA ACTIVO DIFERIDO"

    End Class

End Namespace
