Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer.AssemblyStructures

    ''' <summary>
    ''' The document digitizer (scanned documents of orders, delivery notes and received invoices),
    ''' installed by the module named in New: its books, each with its header table named by its key
    ''' (the fields are those its data layer reads). The documents' file bytes (FileData) are added by
    ''' the installing module's own script.
    ''' </summary>
    Public Class CLS_Digitalizador
        Inherits CLS_AssemblyStructure

        Private ReadOnly m_AssemblyName As String

        Public Sub New(ByVal AssemblyName As String)
            m_AssemblyName = AssemblyName
        End Sub

        Public Overrides Function GetAssemblyName() As String
            Return m_AssemblyName
        End Function

        ''' <summary>
        ''' The input folder of the scanned files and their extension.
        ''' </summary>
        Public Function GetDigitalConfiguracionBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return BookStructure("Digital_Config", "Configuración del digitalizador", AssemblyName, "DirectorioEntra", "FileExtension")
        End Function

        Public Function GetDigitalDocumentosBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return BookStructure("Digital_Documentos", "Documentos digitalizados", AssemblyName, "ClavePropietario", "NoControl", "NoOrden", "NoRemision", "ClaveDocto",
                             "FileFullName", "ClavePadre", "Observaciones:MEMO", "IsChecked:LOGICO")
        End Function

        ''' <summary>
        ''' The documents the digitized ones belong to (ClavePadre, e.g. FactRecibidas).
        ''' </summary>
        Public Function GetDocumentosPadreBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return BookStructure("Digital_DoctosPadre", "Documentos padre del digitalizador", AssemblyName, "ClavePadre", "Descripcion")
        End Function

        Public Function GetNotasObservacionesBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return BookStructure("Digital_Notes", "Notas de los documentos digitalizados", AssemblyName, "DocumentoId:NUMERO", "Observaciones:MEMO")
        End Function

        Public Function GetTipoDocumentosBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return BookStructure("Digital_DoctosTipos", "Tipos de documentos digitalizados", AssemblyName, "ClavePadre", "ClaveDocto", "Descripcion", "ClaveEquivalenc")
        End Function

        Private Shared Function BookStructure(ByVal Key As String, ByVal Description As String, ByVal AssemblyName As String, ByVal ParamArray Fields() As String) As CLS_BookStructure
            Return New CLS_DalvatixBook(Key, Description, Fields) With {.HeaderTableName = Key}.GetBookStructure(AssemblyName)
        End Function

    End Class

End Namespace
