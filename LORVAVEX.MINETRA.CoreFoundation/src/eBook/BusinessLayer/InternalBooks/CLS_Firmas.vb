Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks

    ''' <summary>
    ''' The signature cycles (internal book iCiclosDeFirmas).
    ''' </summary>
    Public Class CLS_CicloDeFirmasBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("iCiclosDeFirmas", "Ciclos de firmas", "BookId:NUMERO", "ScheduleId:NUMERO", "ProcesoTerminalCiclo:NUMERO",
                                                             "UseSchedule:LOGICO", "ActivarFirmaLote:LOGICO", "AutoFinalizaProceso:LOGICO", "TipodeCiclo:NUMERO")

        ''' <summary>
        ''' The cycle with that id, Nothing when there is none.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_CicloDeFirmasInfo
            Return Book.Find(Of CLS_CicloDeFirmasInfo)("NUM_DOC = @Id", "@Id", Id).FirstOrDefault()
        End Function

    End Class

    ''' <summary>
    ''' The groups of signers of the cycles (internal book iGruposFirmantes): each group signs in its
    ''' hierarchical order; its lines are the initials of its signers.
    ''' </summary>
    Public Class CLS_GruposFirmantesBAL

        Friend Shared ReadOnly Book As New CLS_InternalBook("iGruposFirmantes", "Grupos firmantes", "CicloId:NUMERO", "Clave", "Descripcion",
                                                            "OrdenJerarquico:NUMERO", "PasoFlujoTrabajo:NUMERO", "Iniciales:TEXTO:D")

        ''' <summary>
        ''' The groups of the cycle in hierarchical order.
        ''' </summary>
        Public Function GetEntityObjects(ByVal CicloId As Integer) As DataTable
            Dim dt As DataTable = Book.Rows("CicloId = @Ciclo", "@Ciclo", CicloId)
            dt.DefaultView.Sort = "OrdenJerarquico"
            Return dt.DefaultView.ToTable()
        End Function

        ''' <summary>
        ''' The groups of the cycle in which the user with these initials signs.
        ''' </summary>
        Public Function GetEntityObjects(ByVal CicloId As Integer, ByVal Iniciales As String) As DataTable
            Dim groups As DataTable = GetEntityObjects(CicloId)
            For Each g As DataRow In groups.Select()
                If Lines(CInt(g("NUM_DOC"))).Select(String.Format("Iniciales = '{0}'", Iniciales.Replace("'", "''"))).Length = 0 Then g.Delete()
            Next
            groups.AcceptChanges()
            Return groups
        End Function

        Public Function GetEntityObject(ByVal Id As Object) As CLS_GruposFirmantesInfo
            Return Book.Find(Of CLS_GruposFirmantesInfo)("NUM_DOC = @Id", "@Id", CInt(Id)).FirstOrDefault()
        End Function

        Friend Function Lines(ByVal GrupoId As Integer) As DataTable
            Return Book.Lines(GrupoId)
        End Function

    End Class

    ''' <summary>
    ''' The signature history of the documents (internal book iHistorialDeFirmas).
    ''' </summary>
    Public Class CLS_HistorialDeFirmasBAL

        Friend Shared ReadOnly Book As New CLS_InternalBook("iHistorialDeFirmas", "Historial de firmas", "Ciclo:NUMERO", "GrupoFirmante:NUMERO", "DocumentoId:NUMERO",
                                                            "Iniciales", "Firmado:LOGICO", "DocFirmado:NUMERO", "Orden:NUMERO", "BookId:NUMERO", "FechaVisto:FECHA")

        ''' <summary>
        ''' The history of the document in the cycle for the user, Nothing when there is none.
        ''' </summary>
        Public Function GetEntityObjectByCicloDocumento(ByVal Ciclo As Integer, ByVal DocumentoId As Integer, ByVal Iniciales As String) As DataTable
            Dim dt As DataTable = Book.Rows("Ciclo = @Ciclo AND DocumentoId = @Doc AND Iniciales = @Ini", "@Ciclo", Ciclo, "@Doc", DocumentoId, "@Ini", Iniciales)
            Return If(dt.Rows.Count = 0, Nothing, dt)
        End Function

        Public Function CreateRegistroHistorialFirmasWF(ByVal Ciclo As Integer, ByVal GrupoFirmante As Integer, ByVal DocumentoId As Integer, ByVal Iniciales As String,
                                                        ByVal Firmado As Boolean, ByVal DocFirmado As Integer, ByVal Orden As Integer, ByVal BookId As Integer) As CLS_HistorialDeFirmasInfo
            Return New CLS_HistorialDeFirmasInfo With {.Ciclo = Ciclo, .GrupoFirmante = GrupoFirmante, .DocumentoId = DocumentoId, .Iniciales = Iniciales,
                                                       .Firmado = Firmado, .DocFirmado = DocFirmado, .Orden = Orden, .BookId = BookId}
        End Function

        Public Function Save(ByVal Info As CLS_HistorialDeFirmasInfo) As Integer
            Info.Id = Book.Save(Info, Info.Id)
            Return Info.Id
        End Function

    End Class

    ''' <summary>
    ''' The steps of the workflow cycles (internal book iPasosFlujoDeTrabajo).
    ''' </summary>
    Public Class CLS_PasosFlujoDeTrabajoBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("iPasosFlujoDeTrabajo", "Pasos de flujo de trabajo", "CicloId:NUMERO", "ClavePaso", "Descripcion")

        Public Function GetEntityObjectByNumDoc(ByVal Id As Integer) As CLS_PasosFlujoDeTrabajoInfo
            Return Book.Find(Of CLS_PasosFlujoDeTrabajoInfo)("NUM_DOC = @Id", "@Id", Id).FirstOrDefault()
        End Function

        Public Function GetEntityObject_dt(ByVal CicloId As Integer) As DataTable
            Return Book.Rows("CicloId = @Ciclo", "@Ciclo", CicloId)
        End Function

    End Class

    ''' <summary>
    ''' The series of the batch signatures (internal book iMatriculas) and their next folio.
    ''' </summary>
    Public Class CLS_MatriculaBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("iMatriculas", "Matrículas", "Serie", "Descripcion", "NextFol:NUMERO")

        ''' <summary>
        ''' The series with that key, Nothing when there is none.
        ''' </summary>
        Public Function GetMatriculas(ByVal Serie As String) As CLS_MatriculaInfo
            Return Book.Find(Of CLS_MatriculaInfo)("Serie = @Serie", "@Serie", Serie).FirstOrDefault()
        End Function

        Public Function Insert(ByVal Info As CLS_MatriculaInfo) As Integer
            Info.Id = Book.Save(Info, 0)
            Return Info.Id
        End Function

    End Class

    ''' <summary>
    ''' The stored procedures processes run (internal book iProceduresDb).
    ''' </summary>
    Public Class CLS_ProceduresDbBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("iProceduresDb", "Procedimientos", "Name")

        Public Function GetEntityObjects(ByVal Id As Integer) As CLS_ProceduresDbInfo
            Return Book.Find(Of CLS_ProceduresDbInfo)("NUM_DOC = @Id", "@Id", Id).FirstOrDefault()
        End Function

    End Class

    ''' <summary>
    ''' The parameters of those procedures (internal book iProgramParameters), named "@COLUMN".
    ''' </summary>
    Public Class CLS_ProgramParametersBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("iProgramParameters", "Parámetros de procedimientos", "ProcedureId:NUMERO", "Name")

        Public Function GetEntityObjectsList(ByVal ProcedureId As Integer) As List(Of CLS_ProgramParametersInfo)
            Return Book.Find(Of CLS_ProgramParametersInfo)("ProcedureId = @Id", "@Id", ProcedureId)
        End Function

    End Class

    ''' <summary>
    ''' The process buttons of the screens (internal book iButtons); an icon is a file attached under
    ''' ProgramSec "iButtons".
    ''' </summary>
    Public Class CLS_Button

        Private Shared ReadOnly Book As New CLS_InternalBook("iButtons", "Botones de procesos", "IdConfiguracion:NUMERO", "ProgramName", "ProgramSectionName",
                                                             "IconPath", "Prompt", "Description", "ExeParameters", "MinetraParameters", "ProcessType:NUMERO", "MinetraOptionType:NUMERO")

        ''' <summary>
        ''' The buttons of that screen, section and configuration.
        ''' </summary>
        Public Function FindBy(ByVal Criteria As CLS_ButtonInfo) As List(Of CLS_ButtonInfo)
            Return Book.Find(Of CLS_ButtonInfo)("ProgramName = @P AND ProgramSectionName = @S AND IdConfiguracion = @C",
                                                "@P", Criteria.ProgramName, "@S", Criteria.ProgramSectionName, "@C", Criteria.IdConfiguracion)
        End Function

        Public Function DownloadIconImageFile(ByVal ButtonId As Integer) As Byte()
            Dim file As CLS_FileAttachInfo = New CLS_FileAttach().GetFileAttach("iButtons", ButtonId, True)
            Return file.FileData
        End Function

    End Class

End Namespace
