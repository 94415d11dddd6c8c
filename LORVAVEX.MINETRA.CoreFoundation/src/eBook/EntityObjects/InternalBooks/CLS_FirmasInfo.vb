Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' A signature cycle over the documents of a book: groups of signers (CLS_GruposFirmantesInfo)
    ''' sign each document in their hierarchical order.
    ''' </summary>
    Public Class CLS_CicloDeFirmasInfo
        Public Enum eTipoDeCiclo
            Consulta = 0
            Autorizador = 1
            PreCarga = 2
            Revision = 3
            FlujoDeTrabajo = 4
            Pasos = 5
        End Enum

        Public Property Id As Integer
        Public Property BookId As Integer
        Public Property ScheduleId As Integer
        Public Property ProcesoTerminalCiclo As Integer
        Public Property UseSchedule As Boolean
        Public Property ActivarFirmaLote As Boolean
        Public Property AutoFinalizaProceso As Boolean
        Public Property TipodeCiclo As eTipoDeCiclo
    End Class

    Public Class CLS_GruposFirmantesInfo
        Public Property Id As Integer
        Public Property Clave As String = ""
        Public Property Descripcion As String = ""
        Public Property OrdenJerarquico As Integer
        Public Property PasoFlujoTrabajo As Integer
    End Class

    ''' <summary>
    ''' One step of the signature history of a document: who saw or signed it, in which group.
    ''' </summary>
    Public Class CLS_HistorialDeFirmasInfo
        Public Property Id As Integer
        Public Property Ciclo As Integer
        Public Property GrupoFirmante As Integer
        Public Property DocumentoId As Integer
        Public Property Iniciales As String = ""
        Public Property Firmado As Boolean
        Public Property DocFirmado As Integer
        Public Property Orden As Integer
        Public Property BookId As Integer
        Public Property FechaVisto As Date = Now
    End Class

    Public Class CLS_PasosFlujoDeTrabajoInfo
        Public Property Id As Integer
        Public Property ClavePaso As String = ""
        Public Property Descripcion As String = ""
    End Class

    Public Class CLS_MatriculaInfo
        Public Property Id As Integer
        Public Property Serie As String = ""
        Public Property Descripcion As String = ""
        Public Property NextFol As Integer
    End Class

    ''' <summary>
    ''' A stored procedure a process runs (as usp_&lt;Name&gt;) and its parameters.
    ''' </summary>
    Public Class CLS_ProceduresDbInfo
        Public Property Id As Integer
        Public Property Name As String = ""
    End Class

    Public Class CLS_ProgramParametersInfo
        Public Property Id As Integer
        Public Property Name As String = ""
    End Class

    ''' <summary>
    ''' A process button shown by a screen (ProgramName, ProgramSectionName) for one configuration
    ''' (IdConfiguracion, e.g. a subset id): it runs an executable or a Minetra element.
    ''' </summary>
    Public Class CLS_ButtonInfo
        Public Enum eProgramName
            eBC560012
            xEBC560000
        End Enum
        Public Enum eSectionProgramName
            Consultas
            Procedimientos
        End Enum
        Public Enum eType
            Executable = 0
            Minetra = 1
        End Enum

        Public Property Id As Integer
        Public Property IdConfiguracion As Integer
        Public Property ProgramName As String = ""
        Public Property ProgramSectionName As String = ""
        Public Property IconPath As String = ""
        Public Property Prompt As String = ""
        Public Property Description As String = ""
        Public Property ExeParameters As String = ""
        Public Property MinetraParameters As String = ""
        Public Property ProcessType As eType
        Public Property MinetraOptionType As Estuder.EntityObjects.CLS_OptionTypeInfo.eMinetraElement
    End Class

End Namespace
