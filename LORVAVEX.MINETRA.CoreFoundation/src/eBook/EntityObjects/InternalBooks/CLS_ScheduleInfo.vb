Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' An activity of an agenda (a row of the agenda's book). StatusId is the position of the agenda's
    ''' status: 0 Programado, 1 En curso, 2 Terminado, 3 Cancelado. Dates left unset are not written.
    ''' </summary>
    Public Class CLS_ScheduleAppointmentInfo
        Public Enum eStatus
            EndDate = 2
            CancelationDate = 3
        End Enum

        ''' <summary>
        ''' The same statuses as stored in the book's column Estatus.
        ''' </summary>
        Public Enum xStatus
            Terminado = 2
            Cancelado = 3
        End Enum

        Public Property Id As Long
        Public Property ScheduleConfigCode As String = ""
        Public Property ActivityTypeName As String = ""
        Public Property SubActivityTypeName As String = ""
        Public Property StartDate As Date
        Public Property EstimatedDate As Date
        Public Property Comment As String = ""
        Public Property AllDay As Boolean
        Public Property Location As String = ""
        Public Property PercentComplete As Integer
        Public Property ReminderInfo As String = ""
        Public Property Type As Integer
        Public Property StatusId As Integer
        Public Property StartHour As Integer
        Public Property StartMinute As Integer
        Public Property ModificationDate As Date
        Public Property ReprogDate As Date
        Public Property CancelationDate As Date
        Public Property EndDate As Date
        Public Property OriginalDate As Date
    End Class

    ''' <summary>
    ''' A user's view settings of the agenda: visible hours (TimeSpan text), time scale in minutes, view
    ''' and grouping (the scheduler's enumeration values).
    ''' </summary>
    Public Class CLS_ScheduleUserConfigurationInfo
        Public Property InitialHour As String = ""
        Public Property FinalHour As String = ""
        Public Property Interval As Double
        Public Property ActiveViewType As Integer
        Public Property GroupType As Integer
    End Class

End Namespace
