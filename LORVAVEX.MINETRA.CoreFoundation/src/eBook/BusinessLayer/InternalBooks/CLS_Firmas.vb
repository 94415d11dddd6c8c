Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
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

Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' The signing of documents in a cycle by the signed-in user (initials gUsuario.Iniciales): a group
    ''' signs a document only after the groups before it in the hierarchy signed it. It sits here, beside
    ''' the cycle's entities, where the subset screen finds it. MensajesDataTable holds the outcome per
    ''' document (Id, Mensaje).
    ''' </summary>
    Public Class CLS_FIrmaDeDocumento

        Public ReadOnly Property MensajesDataTable As New DataTable("Mensajes")

        Public Sub New()
            MensajesDataTable.Columns.Add("Id", GetType(Integer))
            MensajesDataTable.Columns.Add("Mensaje", GetType(String))
        End Sub

        ''' <summary>
        ''' The signatures of the document by the group, Nothing when it has none.
        ''' </summary>
        Public Function GetFirmas(ByVal Ciclo As Integer, ByVal Grupo As Object, ByVal DocumentoId As Integer) As DataTable
            Dim dt As DataTable = CLS_HistorialDeFirmasBAL.Book.Rows("Ciclo = @C AND GrupoFirmante = @G AND DocumentoId = @D AND Firmado = 1", "@C", Ciclo, "@G", CInt(Grupo), "@D", DocumentoId)
            Return If(dt.Rows.Count = 0, Nothing, dt)
        End Function

        ''' <summary>
        ''' The signers (Iniciales) of the group.
        ''' </summary>
        Public Function GetUsuariosFirmantes(ByVal Grupo As Object) As DataTable
            Return CLS_GruposFirmantesBAL.Book.Lines(CInt(Grupo))
        End Function

        ''' <summary>
        ''' The signer with those initials in the group, Nothing when the user does not sign in it.
        ''' </summary>
        Public Function GetUsuarioFirmante(ByVal Grupo As Object, ByVal Iniciales As String) As Object
            Return GetUsuariosFirmantes(Grupo).Select().FirstOrDefault(Function(r) r("Iniciales").ToString() = Iniciales)
        End Function

        ''' <summary>
        ''' True when the user signed the document in the group; DocFirmado takes the number of
        ''' signatures the document has in the group.
        ''' </summary>
        Public Function IsDocFirmado(ByVal Ciclo As Integer, ByVal Grupo As Object, ByVal DocumentoId As Integer, ByVal Iniciales As String, ByRef DocFirmado As Integer) As Boolean
            Dim firmas As DataTable = GetFirmas(Ciclo, Grupo, DocumentoId)
            DocFirmado = If(firmas Is Nothing, 0, firmas.Rows.Count)
            Return firmas IsNot Nothing AndAlso firmas.Select().Any(Function(r) r("Iniciales").ToString() = Iniciales)
        End Function

        ''' <summary>
        ''' Signs (Accion 0) or withdraws the user's signature from (Accion 1) each document, in the
        ''' group GrupoFirmanteId or, when 0, in the user's first group (in hierarchical order) that fits.
        ''' </summary>
        Public Sub FirmarDocumento(ByVal Ciclo As CLS_CicloDeFirmasInfo, ByVal Ids As Integer(), ByVal Accion As Integer, ByVal GrupoFirmanteId As Integer, ByVal Reservado As Integer)
            Dim user As String = LORVAVEX.PROCNASA.GLOBAL.gUsuario.Iniciales
            Dim grupos As New CLS_GruposFirmantesBAL
            Dim all As DataTable = grupos.GetEntityObjects(Ciclo.Id)
            Dim mine As List(Of DataRow) = grupos.GetEntityObjects(Ciclo.Id, user).Select().Where(Function(g) GrupoFirmanteId = 0 OrElse CInt(g("NUM_DOC")) = GrupoFirmanteId).ToList()
            For Each id As Integer In Ids
                Dim message As String
                If mine.Count = 0 Then
                    message = "El usuario no es firmante del ciclo."
                ElseIf Accion = 0 Then
                    message = Sign(Ciclo, id, user, mine, all)
                Else
                    Dim signed As DataTable = CLS_HistorialDeFirmasBAL.Book.Rows("Ciclo = @C AND DocumentoId = @D AND Iniciales = @I AND Firmado = 1", "@C", Ciclo.Id, "@D", id, "@I", user)
                    For Each r As DataRow In signed.Rows
                        CLS_HistorialDeFirmasBAL.Book.Save(New With {.Firmado = False}, CInt(r("NUM_DOC")))
                    Next
                    message = If(signed.Rows.Count > 0, "Firma cancelada.", "El documento no está firmado por el usuario.")
                End If
                MensajesDataTable.Rows.Add(id, message)
            Next
        End Sub

        Private Function Sign(ByVal Ciclo As CLS_CicloDeFirmasInfo, ByVal Id As Integer, ByVal User As String, ByVal Mine As List(Of DataRow), ByVal All As DataTable) As String
            Dim count As Integer
            Dim grupo As DataRow = Mine.FirstOrDefault(Function(g) Not IsDocFirmado(Ciclo.Id, g("NUM_DOC"), Id, User, count))
            If grupo Is Nothing Then Return "El documento ya está firmado por el usuario."
            Dim pending As DataRow = All.Select().FirstOrDefault(Function(g) CInt(g("OrdenJerarquico")) < CInt(grupo("OrdenJerarquico")) AndAlso GetFirmas(Ciclo.Id, g("NUM_DOC"), Id) Is Nothing)
            If pending IsNot Nothing Then Return String.Format("Falta la firma del grupo [{0}].", pending("Clave"))
            IsDocFirmado(Ciclo.Id, grupo("NUM_DOC"), Id, User, count)
            Dim historial As New CLS_HistorialDeFirmasBAL
            historial.Save(historial.CreateRegistroHistorialFirmasWF(Ciclo.Id, CInt(grupo("NUM_DOC")), Id, User, True, count + 1, CInt(grupo("OrdenJerarquico")), Ciclo.BookId))
            Return "Documento firmado."
        End Function

        ''' <summary>
        ''' Takes the documents out of the book (their number turns negative, as deleted documents).
        ''' </summary>
        Public Sub DescartarDocumento(ByVal Ids As Integer(), ByVal BookId As Integer)
            Dim table As String = New CLS_MAESTRA().GetHeaderTableName(BookId)
            For Each id As Integer In Ids
                CLS_Db.Execute(Nothing, String.Format("UPDATE [{0}] SET NUM_DOC = -NUM_DOC WHERE NUM_DOC = @Id", table), "@Id", id)
            Next
        End Sub

    End Class

End Namespace
