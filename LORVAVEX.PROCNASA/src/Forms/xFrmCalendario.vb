Namespace Forms

    ''' <summary>
    ''' Calendar of the current month, today marked.
    ''' </summary>
    Public Class xFrmCalendario
        Inherits Form

        Public Sub New()
            Text = "Calendario"
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            Dim calendar As New MonthCalendar With {.Location = New Point(0, 0)}
            Controls.Add(calendar)
            ClientSize = calendar.Size
        End Sub

    End Class

End Namespace
