Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.UI
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA

''' <summary>
''' The agenda (008 xSCC130011) on the scheduler stand-in: its activities are rows of the agendas' books.
''' </summary>
<Collection("GUI")>
Public Class AgendaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance draws its own code ("AG" plus eight hex digits of a new GUID), and the
    ''' agenda names, activity subjects and SQL filters below all carry it, so rows left in the
    ''' shared database by earlier runs never match this test's lookups.
    ''' </summary>
    Private ReadOnly Code As String = "AG" & Guid.NewGuid().ToString("N").Substring(0, 8)
    ''' <summary>
    ''' The id InsertinBook returned for this test's public agenda; the scheduler's resource ids and
    ''' the editor's resource choice are compared against it.
    ''' </summary>
    Private ReadOnly AgendaId As Integer
    ''' <summary>
    ''' Set only by OpenAgenda, so tests that never open the agenda leave it Nothing and Dispose
    ''' skips it.
    ''' </summary>
    Private Agenda As xSCC130011

    ''' <summary>
    ''' Runs before every test: signs in, makes sure the activity-type book has rows, then registers
    ''' a public agenda named "Agenda " &amp; Code.
    ''' </summary>
    Public Sub New()
        SignIn()
        ' The new agendas reuse the system agenda's BookId, so their activities are rows of the
        ' same book (Agenda_Sistema) that Activity reads.
        Dim system As CLS_ScheduleConfigInfo = New CLS_ScheduleConfigBAL().GetScheduleConfig("iAgendaSistema")
        ' Types are seeded only when the book is empty, so repeated runs add no duplicate
        ' Llamada/Visita rows.
        If New CLS_ScheduleActivityTypes().GetSimpleHelpTable().Rows.Count = 0 Then
            For Each tipo As String In {"Llamada", "Visita"}
                Functions.InsertinBook("iScheduleActivityTypes", New List(Of CLS_FieldValues) From {New CLS_FieldValues("DescrTipo", tipo)}, Nothing)
            Next
        End If
        ' IsPublic True is what lets another user's activity in this agenda appear when the agenda
        ' opens.
        AgendaId = Functions.InsertinBook("iScheduleConfig", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Code", Code), New CLS_FieldValues("Name", "Agenda " & Code),
                                          New CLS_FieldValues("BookId", system.BookId), New CLS_FieldValues("IsPublic", True)}, Nothing)
    End Sub

    ''' <summary>
    ''' Closes and disposes the form a test opened, so the next test starts without a leftover
    ''' agenda window.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Agenda IsNot Nothing Then Agenda.Close() : Agenda.Dispose()
    End Sub

    ''' <summary>
    ''' An activity of the agenda stored by login, starting at start (one hour long).
    ''' </summary>
    Private Function NewActivity(ByVal subject As String, ByVal login As String, ByVal start As Date, Optional ByVal agendaCode As String = Nothing) As Integer
        ' The global login is swapped for the insert, so the row is recorded as the given login's
        ' (the USUARIO column), and it is restored in Finally even when the insert throws, since
        ' later steps rely on the signed-in "prueba".
        Dim user As String = [GLOBAL].gUsuario.Login
        [GLOBAL].gUsuario.Login = login
        Try
            ' With no agendaCode the activity goes to this test's public agenda; a start of 09:00
            ' gives FechaEstimada 10:00. The returned number is the row's NUM_DOC, which Activity
            ' queries by.
            Return Functions.InsertinBook("Agenda_Sistema", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ScheduleConfigCode", If(agendaCode, Code)),
                New CLS_FieldValues("TipoActividad", subject), New CLS_FieldValues("SubTipoAct", "0"), New CLS_FieldValues("FechaInicio", start),
                New CLS_FieldValues("FechaEstimada", start.AddHours(1)), New CLS_FieldValues("Comentario", ""), New CLS_FieldValues("Location", "Oficina"),
                New CLS_FieldValues("AllDay", False), New CLS_FieldValues("PercentComplete", 0), New CLS_FieldValues("Estatus", 0), New CLS_FieldValues("Type", 0)}, Nothing)
        Finally
            [GLOBAL].gUsuario.Login = user
        End Try
    End Function

    ''' <summary>
    ''' Reads the stored row straight from the database, independent of the form; Nothing once the
    ''' row is deleted, which the delete test asserts.
    ''' </summary>
    Private Shared Function Activity(ByVal numDoc As Integer) As DataRow
        Dim rows As DataTable = DataAccess.SqlHelper.ExecuteDatatable("SELECT * FROM Agenda_Sistema WHERE NUM_DOC = " & numDoc, [GLOBAL].CONFIG.SystemConnectionString)
        Return If(rows.Rows.Count = 0, Nothing, rows.Rows(0))
    End Function

    ''' <summary>
    ''' DoEvents lets the shown form finish loading before its scheduler is read.
    ''' </summary>
    Private Function OpenAgenda() As SchedulerControl
        Agenda = New xSCC130011
        Agenda.Show()
        Application.DoEvents()
        Return Member(Of SchedulerControl)(Agenda, "ScheduleSchedulerControl")
    End Function

    ''' <summary>
    ''' Single throws when the subject is missing or repeated; subjects carry Code, so each is
    ''' unique within a test.
    ''' </summary>
    Private Shared Function Find(ByVal scheduler As SchedulerControl, ByVal subject As String) As Appointment
        Return scheduler.Storage.Appointments.Items.Single(Function(a) a.Subject = subject)
    End Function

    ''' <summary>
    ''' Opening the agenda lists the user's activities and the public agendas' ones (not another user's in a
    ''' private agenda), the agendas as resources with the first one chosen, the activity types as labels,
    ''' and writes the user's view settings beside the program.
    ''' </summary>
    <Fact>
    Public Sub OpeningListsTheUsersAndThePublicActivities()
        ' A second, private agenda (Code & "P") on the same book, to show what visibility depends
        ' on.
        Dim privateCode As String = Code & "P"
        Functions.InsertinBook("iScheduleConfig", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Code", privateCode), New CLS_FieldValues("Name", "Privada"),
                               New CLS_FieldValues("BookId", New CLS_ScheduleConfigBAL().GetScheduleConfig("iAgendaSistema").BookId), New CLS_FieldValues("IsPublic", False)}, Nothing)
        ' Three cases: own activity in the private agenda (shown), another user's in the public
        ' one (shown), another user's in the private one (hidden).
        NewActivity("Propia " & Code, "prueba", Today.AddHours(9), privateCode)
        NewActivity("Publica de otro " & Code, "otro", Today.AddHours(10))
        NewActivity("Privada de otro " & Code, "otro", Today.AddHours(11), privateCode)

        Dim scheduler As SchedulerControl = OpenAgenda()

        Dim subjects As String() = scheduler.Storage.Appointments.Items.Select(Function(a) a.Subject).ToArray()
        Assert.Contains("Propia " & Code, subjects)
        Assert.Contains("Publica de otro " & Code, subjects)
        Assert.DoesNotContain("Privada de otro " & Code, subjects)
        ' The appointment's ResourceId is its agenda's id, so the public activity sits under this
        ' test's agenda resource.
        Assert.Equal(AgendaId, CInt(Find(scheduler, "Publica de otro " & Code).ResourceId))
        Assert.Contains("Agenda " & Code, scheduler.Storage.Resources.Items.Select(Function(r) r.Caption))
        Assert.Equal({"Llamada", "Visita"}, scheduler.Storage.Appointments.Labels.Select(Function(l) l.DisplayName).ToArray())
        ' At first only the system agenda is checked; the bar item lists checked agendas joined by
        ' ", ", as the last assertion shows after ours is checked.
        Assert.Equal("Agenda del sistema", Member(Of BarEditItem)(Agenda, "AgendaBarEditItem").EditValue)
        Dim settings As New Xml.XmlDocument
        ' The view settings are kept per login under the startup folder; 00:30:00 is the scale
        ' expected on first open.
        settings.Load(Path.Combine(Application.StartupPath, "ScheduleUserConfig.xml"))
        Assert.Equal("00:30:00", settings.SelectSingleNode("/ScheduleUserConfig/prueba/TimeScale").InnerText)

        Dim agendas As ResourcesCheckedListBoxControl = Member(Of ResourcesCheckedListBoxControl)(Agenda, "ResourcesCheckedListBoxControl")
        ' The list item is found by its caption, "Agenda " & Code, and checked.
        agendas.SetItemChecked(agendas.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem)().ToList().FindIndex(Function(i) i.Value.ToString() = "Agenda " & Code), True)
        Assert.Equal("Agenda del sistema, Agenda " & Code, Member(Of BarEditItem)(Agenda, "AgendaBarEditItem").EditValue)
    End Sub

    ''' <summary>
    ''' The agenda's own ribbon: its pages and buttons carry their captions; the view, group and navigation
    ''' buttons set the scheduler's view, grouping and start date, Acercar the day view's time scale, and the
    ''' Gantt view, which the agenda disables, is not chosen.
    ''' </summary>
    <Fact>
    Public Sub RibbonSetsTheViewGroupingAndStartDate()
        Dim scheduler As SchedulerControl = OpenAgenda()
        Assert.Equal({"Inicio", "Vista"}, Member(Of Ribbon.RibbonControl)(Agenda, "RibbonControl").Pages.Select(Function(p) p.Text).ToArray())
        ' Returns the clicked item so its caption can be asserted in the same step.
        Dim click As Func(Of String, BarItem) = Function(name)
                                                    Dim item As BarItem = Member(Of BarItem)(Agenda, name)
                                                    item.PerformClick()
                                                    Return item
                                                End Function
        Assert.Equal("Semana", click("SwitchToWeekViewItem1").Caption)
        Assert.Equal(SchedulerViewType.Week, scheduler.ActiveViewType)
        click("GroupByResourceItem1")
        Assert.Equal(SchedulerGroupType.Resource, scheduler.GroupType)
        click("NavigateViewForwardItem1")
        ' Forward in the week view moves Start seven days, from Today to Today.AddDays(7);
        ' GotoToday brings it back.
        Assert.Equal(Today.AddDays(7), scheduler.Start)
        click("GotoTodayItem1")
        Assert.Equal(Today, scheduler.Start)
        ' The agenda disables the Gantt view, so clicking it leaves the week view active.
        click("SwitchToGanttViewItem1")
        Assert.Equal(SchedulerViewType.Week, scheduler.ActiveViewType)
        click("SwitchToDayViewItem1")
        ' Zooming in the day view takes the 30-minute scale to 20 minutes.
        click("ViewZoomInItem1")
        Assert.Equal(TimeSpan.FromMinutes(20), scheduler.Views.DayView.TimeScale)
    End Sub

    ''' <summary>
    ''' New activity (ribbon): the activity editor adds it to the storage, and it is stored in the chosen
    ''' agenda's book for the user, with its number kept on the appointment.
    ''' </summary>
    <Fact>
    Public Sub NewActivityIsStoredInTheChosenAgenda()
        Dim scheduler As SchedulerControl = OpenAgenda()
        ' Saving must raise no message, so the list returned for the dialogs on the way is
        ' expected empty.
        Dim messages As List(Of String) = WithDialogs(AddressOf Member(Of BarItem)(Agenda, "NewAppointmentItem1").PerformClick,
            Sub(dialog)
                Dim editor As xSCC140012 = CType(dialog, xSCC140012)
                editor.SubjectTextEdit.EditValue = "Junta " & Code
                editor.LocationTextEdit.EditValue = "Sala 1"
                editor.StartDateEdit.EditValue = Today.AddDays(1).AddHours(12)
                editor.EndDateEdit.EditValue = Today.AddDays(1).AddHours(13)
                ' Label index 1 is what is later stored as SubTipoAct "1".
                editor.LabelComboBoxEdit.SelectedIndex = 1
                ' Choosing the resource by AgendaId sends the activity to this test's agenda,
                ' hence ScheduleConfigCode equals Code.
                editor.ResourceComboBoxEdit.EditValue = scheduler.Storage.Resources.GetResourceById(AgendaId)
                editor.GuardarButton.PerformClick()
            End Sub)

        Assert.Empty(messages)
        ' CustomField2 carries the stored NUM_DOC, which links the appointment back to its row.
        Dim stored As DataRow = Activity(CInt(Find(scheduler, "Junta " & Code).CustomFields("CustomField2")))
        Assert.Equal(Code, stored("ScheduleConfigCode"))
        Assert.Equal("prueba", stored("USUARIO"))
        Assert.Equal("1", stored("SubTipoAct"))
        Assert.Equal(Today.AddDays(1).AddHours(12), CDate(stored("FechaInicio")))
        ' For a new activity FechaOriginal equals its start.
        Assert.Equal(Today.AddDays(1).AddHours(12), CDate(stored("FechaOriginal")))
    End Sub

    ''' <summary>
    ''' Editing an activity to Terminado stamps its end date (not its cancellation date); once ended it
    ''' can no longer be changed.
    ''' </summary>
    <Fact>
    Public Sub EndingAnActivityStampsItsEndDateAndClosesIt()
        Dim id As Integer = NewActivity("Seguimiento " & Code, "prueba", Today.AddHours(16))
        Dim scheduler As SchedulerControl = OpenAgenda()
        ' Used for both edits: the activity editor gets the status change and Guardar, any other
        ' dialog is closed.
        Dim edit As Action(Of Form) = Sub(dialog)
                                          If TypeOf dialog Is xSCC140012 Then
                                              ' The status index comes from eStatus.EndDate; the
                                              ' row then holds Estatus 2.
                                              CType(dialog, xSCC140012).StatusComboBoxEdit.SelectedIndex = CInt(CLS_ScheduleAppointmentInfo.eStatus.EndDate)
                                              CType(dialog, xSCC140012).GuardarButton.PerformClick()
                                          Else
                                              dialog.Close()
                                          End If
                                      End Sub
        scheduler.ActiveView.SelectAppointment(Find(scheduler, "Seguimiento " & Code))
        Assert.Empty(WithDialogs(AddressOf Member(Of BarItem)(Agenda, "EditAppointmentQueryItem1").PerformClick, edit))

        Dim stored As DataRow = Activity(id)
        Assert.Equal(2, CInt(stored("Estatus")))
        Assert.False(IsDBNull(stored("FechaTerminacion")))
        Assert.True(IsDBNull(stored("FechaCancelacion")))
        Assert.False(IsDBNull(stored("FechaModificacion")))

        ' The same edit on the ended activity now meets the refusal message instead of the
        ' editor's save.
        Dim refusal As List(Of String) = WithDialogs(AddressOf Member(Of BarItem)(Agenda, "EditAppointmentQueryItem1").PerformClick, edit)
        Assert.Contains(refusal, Function(m) m.Contains("ya no permite realizar cambios"))
    End Sub

    ''' <summary>
    ''' Dropping an activity on another day and accepting the question moves it there and keeps a
    ''' rescheduled copy on the old day; declining leaves it where it was.
    ''' </summary>
    <Fact>
    Public Sub DroppingOnAnotherDayReschedulesTheActivity()
        Dim day As Date = Today.AddDays(3).AddHours(10)
        Dim id As Integer = NewActivity("Visita " & Code, "prueba", day)
        Dim scheduler As SchedulerControl = OpenAgenda()
        Dim visita As Appointment = Find(scheduler, "Visita " & Code)

        ' Declining the question at day+1 leaves FechaInicio at the original day.
        Dim declined As List(Of String) = WithDialogs(Sub() scheduler.DropAppointment(visita, day.AddDays(1)), Sub(dialog) dialog.DialogResult = DialogResult.No)
        Assert.Contains(declined, Function(m) m.StartsWith("Desea reprogramar"))
        Assert.Equal(day, CDate(Activity(id)("FechaInicio")))

        ' The same appointment is dropped again at day+2 and the question accepted.
        WithDialogs(Sub() scheduler.DropAppointment(visita, day.AddDays(2)), Sub(dialog) dialog.DialogResult = DialogResult.Yes)

        Assert.Equal(day.AddDays(2), CDate(Activity(id)("FechaInicio")))
        ' The copy is found by subject while excluding the original's NUM_DOC; exactly one must
        ' exist, on the old day, with Estatus 3 and a rescheduling date.
        Dim copies As DataTable = DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM Agenda_Sistema WHERE TipoActividad = 'Visita {0}' AND NUM_DOC <> {1}", Code, id), [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal(1, copies.Rows.Count)
        Assert.Equal(day, CDate(copies.Rows(0)("FechaInicio")))
        Assert.Equal(3, CInt(copies.Rows(0)("Estatus")))
        Assert.False(IsDBNull(copies.Rows(0)("FechaReprogramacion")))
        Assert.Contains("Actividad reprogramada", CStr(copies.Rows(0)("Comentario")))
    End Sub

    ''' <summary>
    ''' Delete (ribbon) removes the user's activity from its book; another user's activity is refused.
    ''' </summary>
    <Fact>
    Public Sub DeletingRemovesOnlyTheUsersOwnActivity()
        ' Both activities share the hour and differ only in the login that stores them, "prueba"
        ' (signed in) or "otro".
        Dim own As Integer = NewActivity("Borrable " & Code, "prueba", Today.AddHours(8))
        Dim other As Integer = NewActivity("Ajena " & Code, "otro", Today.AddHours(8))
        Dim scheduler As SchedulerControl = OpenAgenda()
        Dim delete As BarItem = Member(Of BarItem)(Agenda, "DeleteAppointmentsItem1")

        scheduler.ActiveView.SelectAppointment(Find(scheduler, "Borrable " & Code))
        ' Any dialog on the way is closed; no message is expected and the row must be gone.
        Assert.Empty(WithDialogs(AddressOf delete.PerformClick, Sub(dialog) dialog.Close()))
        Assert.Null(Activity(own))

        scheduler.ActiveView.SelectAppointment(Find(scheduler, "Ajena " & Code))
        ' The other user's activity yields the permission message, and its row stays in the book.
        Dim refusal As List(Of String) = WithDialogs(AddressOf delete.PerformClick, Sub(dialog) dialog.Close())
        Assert.Contains(refusal, Function(m) m.Contains("No tiene permiso para borrar"))
        Assert.NotNull(Activity(other))
    End Sub

End Class
