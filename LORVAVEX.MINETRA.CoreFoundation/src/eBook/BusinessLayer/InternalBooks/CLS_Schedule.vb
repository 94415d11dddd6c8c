Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataAccessObjects.InternalBooks

    ''' <summary>
    ''' Writes the activities of the agendas. An activity goes to the book of ScheduleConfigInfo, or to
    ''' the system agenda's book (Agenda_Sistema) when it is Nothing. Every agenda book has the columns
    ''' of Agenda_Sistema, in the same order.
    ''' </summary>
    Public Class CLS_ScheduleAppointmentDAL

        ''' <summary>
        ''' Defines the system agenda book, the column layout that every other agenda book must
        ''' repeat in the same order. No spec carries the third ":D" part, so all of these are
        ''' header fields. Dates are FECHA, flags are LOGICO, and MEMO fields become long text.
        ''' </summary>
        Friend Shared ReadOnly SystemBook As New CLS_InternalBook("Agenda_Sistema", "Agenda del sistema", "ScheduleConfigCode", "TipoActividad", "SubTipoAct",
            "FechaInicio:FECHA", "FechaEstimada:FECHA", "Comentario:MEMO", "AllDay:LOGICO", "Location", "PercentComplete:NUMERO", "ReminderInfo:MEMO",
            "Type:NUMERO", "Estatus:NUMERO", "IdHelp1:NUMERO", "IdHelp2:NUMERO", "IdHelp3:NUMERO", "Ayuda1", "Ayuda2", "Ayuda3", "Notify:LOGICO",
            "HoraInicio:NUMERO", "MinutoInicio:NUMERO", "FechaOriginal:FECHA", "FechaModificacion:FECHA", "FechaReprogramacion:FECHA",
            "FechaCancelacion:FECHA", "FechaTerminacion:FECHA")

        ''' <summary>
        ''' When this is Nothing, activities go to the system book. Otherwise they go to the book
        ''' whose id is BookId.
        ''' </summary>
        Public Property ScheduleConfigInfo As CLS_ScheduleConfigInfo

        ''' <summary>
        ''' Stores the activity: document Id when it is above zero, else a new document. Returns its NUM_DOC.
        ''' </summary>
        Public Function SaveAppointment(ByVal Info As CLS_ScheduleAppointmentInfo) As Long
            ' Only the system book is created on first use. A configured book is merely looked up,
            ' so it must already exist or the next line throws.
            Dim book As CLS_BookInfo = If(ScheduleConfigInfo Is Nothing, SystemBook.Book(), CLS_MAESTRA.FindBook(ScheduleConfigInfo.BookId, Nothing))
            If book Is Nothing Then Throw New Exception("No existe el libro de la agenda.")
            ' These fields are written on every save, even when empty. On a non-text column,
            ' ColumnValue turns an empty or blank string into NULL.
            Dim values As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("ScheduleConfigCode", Info.ScheduleConfigCode), New CLS_FieldValues("TipoActividad", Info.ActivityTypeName),
                New CLS_FieldValues("SubTipoAct", Info.SubActivityTypeName), New CLS_FieldValues("Comentario", Info.Comment),
                New CLS_FieldValues("AllDay", Info.AllDay), New CLS_FieldValues("Location", Info.Location),
                New CLS_FieldValues("PercentComplete", Info.PercentComplete), New CLS_FieldValues("ReminderInfo", Info.ReminderInfo),
                New CLS_FieldValues("Type", Info.Type), New CLS_FieldValues("Estatus", Info.StatusId),
                New CLS_FieldValues("HoraInicio", Info.StartHour), New CLS_FieldValues("MinutoInicio", Info.StartMinute)}
            ' Date.MinValue means "not set", and such dates are skipped. On an update the stored
            ' date therefore stays as it was. For example, an activity with only StartDate and
            ' EstimatedDate set writes just those two date columns.
            For Each d As KeyValuePair(Of String, Date) In {New KeyValuePair(Of String, Date)("FechaInicio", Info.StartDate), New KeyValuePair(Of String, Date)("FechaEstimada", Info.EstimatedDate),
                                                            New KeyValuePair(Of String, Date)("FechaOriginal", Info.OriginalDate), New KeyValuePair(Of String, Date)("FechaModificacion", Info.ModificationDate),
                                                            New KeyValuePair(Of String, Date)("FechaReprogramacion", Info.ReprogDate), New KeyValuePair(Of String, Date)("FechaCancelacion", Info.CancelationDate),
                                                            New KeyValuePair(Of String, Date)("FechaTerminacion", Info.EndDate)}
                If d.Value <> Date.MinValue Then values.Add(New CLS_FieldValues(d.Key, d.Value))
            Next
            ' An Id above zero rewrites that document's header and leaves its lines alone, because
            ' the rows argument is Nothing. Update's count of changed rows is not used, so Id is
            ' returned as given.
            If Info.Id > 0 Then
                CLS_BookDocumentDAL.Update(book, values, Nothing, Info.Id, Nothing)
                Return Info.Id
            End If
            ' The document number comes from the book's counter in dbconf_bloq. The Integer is
            ' widened to Long.
            Return CLS_BookDocumentDAL.Insert(book, values, Nothing, Nothing)
        End Function

    End Class

End Namespace

Namespace eBook.BusinessLayer.InternalBooks

    ''' <summary>
    ''' The activities of the agendas (see CLS_ScheduleAppointmentDAL).
    ''' </summary>
    Public Class CLS_ScheduleAppointment

        ''' <summary>
        ''' The Business wrapper delegates all its state and work to this DAL instance.
        ''' </summary>
        Public m_ScheduleAppointmentDAL As New CLS_ScheduleAppointmentDAL

        ''' <summary>
        ''' Setting this chooses the target book for every later SaveAppointment on this instance.
        ''' </summary>
        Public Property ScheduleConfigInfo As CLS_ScheduleConfigInfo
            Get
                Return m_ScheduleAppointmentDAL.ScheduleConfigInfo
            End Get
            Set(ByVal value As CLS_ScheduleConfigInfo)
                m_ScheduleAppointmentDAL.ScheduleConfigInfo = value
            End Set
        End Property

        Public Function SaveAppointment(ByVal Info As CLS_ScheduleAppointmentInfo) As Long
            Try
                Return m_ScheduleAppointmentDAL.SaveAppointment(Info)
            Catch ex As Exception
                ' The rethrown exception carries only the message text, prefixed with the class
                ' and method name.
                Throw New Exception("CLS_ScheduleAppointment.SaveAppointment: " & ex.Message)
            End Try
        End Function

    End Class

    ''' <summary>
    ''' The types of activity of the agendas (internal book iScheduleActivityTypes), the agenda's labels.
    ''' </summary>
    Public Class CLS_ScheduleActivityTypes

        ''' <summary>
        ''' Declares a book with a single header field, DescrTipo, created on first use.
        ''' </summary>
        Private Shared ReadOnly Book As New CLS_InternalBook("iScheduleActivityTypes", "Tipos de actividad", "DescrTipo")

        ''' <summary>
        ''' The types (column DescrTipo) in the order they were added.
        ''' </summary>
        Public Function GetSimpleHelpTable() As DataTable
            ' The empty condition adds no filter. The result is every document with NUM_DOC above
            ' zero, ordered by NUM_DOC, which is the counter order. SELECT * also returns the
            ' registry columns.
            Return Book.Rows("")
        End Function

    End Class

End Namespace
