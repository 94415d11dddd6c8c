Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks

    ''' <summary>
    ''' The integrators (internal book iIntegradorConfig): a key and the book it serves.
    ''' </summary>
    Public Class CLS_IntegradorConfigBAL

        Friend Shared ReadOnly Book As New CLS_InternalBook("iIntegradorConfig", "Integradores", "Code", "BookId:NUMERO")

        ''' <summary>
        ''' The id of the integrator with that key, 0 when there is none.
        ''' </summary>
        Public Function GetId(ByVal Key As String) As Integer
            Dim info As CLS_IntegradorConfigInfo = Book.Find(Of CLS_IntegradorConfigInfo)("Code = @Code", "@Code", Key).FirstOrDefault()
            Return If(info Is Nothing, 0, info.Id)
        End Function

        Public Function GetEntityObject(ByVal Id As Integer) As CLS_IntegradorConfigInfo
            Return Book.Find(Of CLS_IntegradorConfigInfo)("NUM_DOC = @Id", "@Id", Id).FirstOrDefault()
        End Function

        ''' <summary>
        ''' The id of the integrator with that key, created over the book when missing.
        ''' </summary>
        Public Function GetOrCreate(ByVal Key As String, ByVal BookId As Integer) As Integer
            Dim id As Integer = GetId(Key)
            If id = 0 Then id = Book.Save(New CLS_IntegradorConfigInfo With {.Code = Key, .BookId = BookId}, 0)
            Return id
        End Function

    End Class

    ''' <summary>
    ''' The special events of the books: for a book (BookId) the event (EventTypeId) and the delegate
    ''' that handles it (xBookDelegateName).
    ''' </summary>
    Public Class CLS_BookSpecialEvent

        Friend Shared ReadOnly Book As New CLS_InternalBook("iBookSpecialEvents", "Eventos especiales de los libros", "BookId:NUMERO", "EventTypeId:NUMERO", "xBookDelegateName")

        ''' <summary>
        ''' The key of the special-event book (created when first asked for).
        ''' </summary>
        Public ReadOnly Property BookName As String
            Get
                Book.Book()
                Return Book.Key
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The alerts of the modules (internal book iAlertasConfig).
    ''' </summary>
    Public Class CLS_AlertasConfigBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("iAlertasConfig", "Alertas", "Titulo", "Activo:LOGICO", "Valor", "IdProceso:NUMERO")

        Public Function GetId(ByVal Titulo As String) As Integer
            Dim info As CLS_AlertasConfigInfo = Book.Find(Of CLS_AlertasConfigInfo)("Titulo = @Titulo", "@Titulo", Titulo).FirstOrDefault()
            Return If(info Is Nothing, 0, info.Id)
        End Function

        Public Function Save(ByVal Info As CLS_AlertasConfigInfo) As Integer
            Info.Id = Book.Save(Info, Info.Id)
            Return Info.Id
        End Function

    End Class

    ''' <summary>
    ''' The agendas (internal book iScheduleConfig): the book of their activities and the help of their
    ''' first reference.
    ''' </summary>
    Public Class CLS_ScheduleConfigBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("iScheduleConfig", "Agendas", "Code", "Name", "BookId:NUMERO", "Help1Id:NUMERO", "Help2Id:NUMERO",
                                                             "Help3Id:NUMERO", "EsAvanzada:LOGICO", "SeguimientoAlTerminar:LOGICO", "Notificar:LOGICO", "IsPublic:LOGICO")

        ''' <summary>
        ''' The system agenda's code; its agenda (on book Agenda_Sistema) is made the first time it is asked for.
        ''' </summary>
        Private Const SystemAgenda As String = "iAgendaSistema"

        ''' <summary>
        ''' The agenda with that id, Nothing when there is none.
        ''' </summary>
        Public Function GetScheduleConfig(ByVal Id As Integer) As CLS_ScheduleConfigInfo
            Return Book.Find(Of CLS_ScheduleConfigInfo)("NUM_DOC = @Id", "@Id", Id).FirstOrDefault()
        End Function

        Public Function GetScheduleConfig(ByVal Code As String) As CLS_ScheduleConfigInfo
            Dim info As CLS_ScheduleConfigInfo = Book.Find(Of CLS_ScheduleConfigInfo)("Code = @Code", "@Code", Code).FirstOrDefault()
            If info Is Nothing AndAlso Code = SystemAgenda Then
                Book.Save(New With {.Code = SystemAgenda, .Name = "Agenda del sistema", .BookId = CLS_ScheduleAppointmentDAL.SystemBook.Book().Id}, 0)
                Return GetScheduleConfig(Code)
            End If
            Return info
        End Function

    End Class

    ''' <summary>
    ''' The log of what users did (internal book iBitacora).
    ''' </summary>
    Public Class CLS_Bitacora

        Private Shared ReadOnly Book As New CLS_InternalBook("iBitacora", "Bitácora", "UserId:NUMERO", "Type:NUMERO", "Text:MEMO", "Fecha:FECHA")

        Public Sub PushBitacora(ByVal UserId As Integer, ByVal Type As CLS_BitacoraInfo.eType, ByVal Text As String)
            Book.Save(New With {.UserId = UserId, .Type = CInt(Type), .Text = Text, .Fecha = Now}, 0)
        End Sub

    End Class

End Namespace
