Namespace BusinessLayer

    ''' <summary>
    ''' Writes entries to the system event log.
    ''' </summary>
    Public Class CLS_EventLog

        ''' <summary>
        ''' Writes the message under the source, creating the source in logName when it does not
        ''' exist yet.
        ''' </summary>
        Public Shared Sub WriteToEventLog(ByVal message As String, ByVal source As String, ByVal entryType As EventLogEntryType, ByVal logName As String)
            Try
                If Not EventLog.SourceExists(source) Then EventLog.CreateEventSource(source, logName)
                EventLog.WriteEntry(source, message, entryType)
            Catch ex As Exception
                Throw New Exception("CLS_EventLog.WriteToEventLog: " & ex.Message)
            End Try
        End Sub

    End Class

End Namespace
