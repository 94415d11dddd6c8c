' Keeps a DevExpress scheduler's appointments in step with agenda books, checking edits against
' the logged-in user and the appointment's status. On its first load the form creates the schedule
' configuration layer and calls LoadSchedules. The Inserting, Changing and Deleting handlers can
' cancel a change before the scheduler applies it. OnAppointmentSave copies each saved appointment
' into a CLS_ScheduleAppointmentInfo and writes it through the appointment business layer.
' Appointment custom fields carry state between these handlers: the creator's login, the saved
' document number, the current and previous book ids, and flags that are reset after each save.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.PROCNASA

Partial Public Class xSCC130011 : Inherits eBookGeneralRibbonForm

    Friend WithEvents PopupContainerControl2 As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents ResourcesCheckedListBoxControl As DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl
    Friend WithEvents RepositoryItemPopupContainerEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    ''' <summary>
    ''' Replaces the scheduler's default edit dialog: the handler below opens xSCC140012 instead.
    ''' </summary>
    Friend WithEvents Service11 As LORVAVEX.MINETRA.CoreFoundation.MinetraToolService.Service1

    ''' <summary>
    ''' Created in the Load handler, so it stays Nothing until the form has loaded;
    ''' OnAppointmentSave uses it to look up a resource's schedule configuration.
    ''' </summary>
    Private m_ScheduleConfigBAL As CLS_ScheduleConfigBAL
    ''' <summary>
    ''' Created in the constructor so that the InitialScheduleConfigInfo setter can pass its value
    ''' on at any time after construction.
    ''' </summary>
    Private m_ScheduleAppointmentBAL As CLS_ScheduleAppointment
    ''' <summary>
    ''' Supplies the schedule id and book id for appointments whose resource Id is not numeric.
    ''' OnAppointmentSave dereferences it, so it must be assigned before any appointment is saved.
    ''' </summary>
    Private DefaultScheduleInfo As CLS_ScheduleConfigInfo
    Private m_ScheduleConfigurationList As List(Of CLS_ScheduleConfigInfo)
    Public Property ScheduleConfigurationList() As List(Of CLS_ScheduleConfigInfo)
        Get
            Return m_ScheduleConfigurationList
        End Get
        Set(ByVal value As List(Of CLS_ScheduleConfigInfo))
            m_ScheduleConfigurationList = value
        End Set
    End Property
    Private m_InitialScheduleConfigInfo As CLS_ScheduleConfigInfo
    Public Property InitialScheduleConfigInfo() As CLS_ScheduleConfigInfo
        Get
            Return m_InitialScheduleConfigInfo
        End Get
        Set(ByVal value As CLS_ScheduleConfigInfo)
            m_InitialScheduleConfigInfo = value
            ' Setting this property also changes the configuration the appointment layer works
            ' with, so the two values stay the same.
            m_ScheduleAppointmentBAL.ScheduleConfigInfo = value
        End Set
    End Property
    Private m_UserId As Integer
    Public Property UserId() As Integer
        Get
            Return m_UserId
        End Get
        Set(ByVal value As Integer)
            m_UserId = value
        End Set
    End Property
    Private m_UserLogin As String
    Public Property UserLogin() As String
        Get
            Return m_UserLogin
        End Get
        Set(ByVal value As String)
            m_UserLogin = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_ScheduleAppointmentBAL = New CLS_ScheduleAppointment()
    End Sub

    Private Sub xSCC130011_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart limits the setup below to the first Load event.
        If bStart Then
            bStart = False

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            FormNameBarStaticItem.Caption = Me.Name
            If bEnableEvents Then
                ' Events stay off while schedules load, and the Finally block turns them back on
                ' even if loading throws.
                bEnableEvents = False
                Try
                    SetProgramMessage("Obteniendo la configuracion de la agenda...")

                    m_ScheduleConfigBAL = New CLS_ScheduleConfigBAL()

                    LoadSchedules()

                Catch ex As Exception
                    MessageBox.Show(ex.Message & " " & ex.StackTrace)
                Finally
                    SetProgramMessage("")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    Private Sub ScheduleSchedulerControl_EditAppointmentFormShowing(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.AppointmentFormEventArgs) Handles ScheduleSchedulerControl.EditAppointmentFormShowing
        Try
            Dim control As DevExpress.XtraScheduler.SchedulerControl = TryCast(sender, DevExpress.XtraScheduler.SchedulerControl)
            ' The dialog works on the sender's control and on the appointment from the event. The
            ' form is disposed when the Using block ends.
            Using form As New xSCC140012(control, e.Appointment, e.OpenRecurrenceForm)
                Try
                    e.DialogResult = form.ShowDialog()
                    ' Marking the event handled keeps the scheduler from showing its own form
                    ' after this one closes.
                    e.Handled = True
                Catch ex As Exception
                End Try
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("ScheduleSchedulerControl_EditAppointmentFormShowing: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub OnAppointmentChanging(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs)
        Try
            Dim apt As DevExpress.XtraScheduler.Appointment = TryCast(e.Object, DevExpress.XtraScheduler.Appointment)
            If apt IsNot Nothing Then
                ' "Estatus" is read from the storage's mapped value rather than from apt.StatusId,
                ' so the checks below see the status the appointment had before this edit.
                Dim statusId As Integer = CInt(ScheduleSchedulerControl.Storage.Appointments.GetObjectValue(apt, "Estatus"))

                If apt.CustomFields("CustomField3") IsNot Nothing Then
                    ' CustomField3 holds the login of the creator, stamped when the appointment is
                    ' inserted. Only that user may change the appointment, and one with no creator
                    ' value is not restricted.
                    If apt.CustomFields("CustomField3") <> [GLOBAL].gUsuario.Login Then
                        e.Cancel = True
                        MessageBox.Show(String.Format("No tiene permiso para modificar la actividad ""{0}"", ya que fue creada por otro usuario.", apt.Subject), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If

                Select Case statusId
                    ' Once the stored status is ended or cancelled, the appointment is frozen,
                    ' whatever the new status would be.
                    Case CLS_ScheduleAppointmentInfo.eStatus.EndDate, CLS_ScheduleAppointmentInfo.eStatus.CancelationDate
                        e.Cancel = True

                        MessageBox.Show(String.Format("El estatus original de la actividad ""{0}"" ya no permite realizar cambios sobre ella.", apt.Subject), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                End Select

                ' Here the new status is checked: an edit that ends or cancels the appointment
                ' switches its reminder off.
                If apt.StatusId = CLS_ScheduleAppointmentInfo.eStatus.EndDate OrElse apt.StatusId = CLS_ScheduleAppointmentInfo.eStatus.CancelationDate Then
                    apt.HasReminder = False
                End If

                ' A blank or whitespace-only subject cancels the change with no message, and the
                ' resource check below still runs.
                If apt.Subject Is Nothing OrElse String.IsNullOrEmpty(apt.Subject.Trim()) Then
                    e.Cancel = True
                End If

                Dim resourceId As Integer
                Try
                    ' CInt throws when the resource is the non-numeric "any" resource, and that
                    ' exception leads to the confirmation in the Catch.
                    resourceId = CInt(apt.ResourceId)
                Catch ex As Exception
                    Dim resource As String = ScheduleSchedulerControl.Storage.Appointments.GetObjectValue(DirectCast(e.Object, DevExpress.XtraScheduler.Appointment), "ResourceId").ToString()
                    ' The prompt is shown only when the storage has a non-empty resource value.
                    ' Answering No cancels the change.
                    If Not String.IsNullOrEmpty(resource) Then
                        If MessageBox.Show(String.Format("Si selecciona el recurso <Cualquiera>, la actividad ""{0}""será mostrada en todas las agendas, sin embargo estará guardada en el book de agenda del sistema. ¿Desea continuar?", apt.Subject), "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            e.Cancel = True
                        End If
                    End If
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("OnAppointmentChanging: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub OnAppointmentInserting(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs)
        Try


            Dim apt As DevExpress.XtraScheduler.Appointment = TryCast(e.Object, DevExpress.XtraScheduler.Appointment)

            Dim form As Form = Me.ScheduleSchedulerControl.FindForm()


            If apt IsNot Nothing Then
                'Se revisa si el appointment recien creado no contiene el Identificador del usuario que lo creó

                If apt.CustomFields("CustomField3") Is Nothing Then
                    ' A new appointment gets the current user's login as its creator. If a
                    ' different login is already present, the insert is cancelled with no message.
                    apt.CustomFields("CustomField3") = [GLOBAL].gUsuario.Login
                Else
                    If apt.CustomFields("CustomField3") <> [GLOBAL].gUsuario.Login Then
                        e.Cancel = True
                        Return
                    End If
                End If

                If apt.Subject Is Nothing OrElse String.IsNullOrEmpty(apt.Subject.Trim()) Then
                    e.Cancel = True
                    Return
                End If

                ' CustomField11 lets an appointment be inserted with an ended or cancelled status.
                ' Without it, such an insert is refused.
                If Not CBool(apt.CustomFields("CustomField11")) Then
                    If apt.StatusId = CLS_ScheduleAppointmentInfo.eStatus.EndDate OrElse apt.StatusId = CLS_ScheduleAppointmentInfo.eStatus.CancelationDate Then
                        MessageBox.Show(String.Format("No es posible agregar una actividad como cancelada o terminada."), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        e.Cancel = True
                        Return
                    End If
                End If


                Dim resourceId As Integer
                Try
                    ' As in OnAppointmentChanging, a non-numeric resource fails the conversion and
                    ' makes the user confirm the "any" resource. Here the prompt appears without
                    ' checking the storage value first.
                    resourceId = CInt(apt.ResourceId)
                Catch ex As Exception
                    If MessageBox.Show(String.Format("Si selecciona el recurso <Cualquiera>, la actividad ""{0}""será mostrada en todas las agendas, sin embargo estará guardada en el book de agenda del sistema. ¿Desea continuar?", apt.Subject), "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                    End If
                End Try
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("OnAppointmentInserting: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub OnAppointmentSave(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectsEventArgs)

        Try
            Dim storage = DirectCast(sender, DevExpress.XtraScheduler.SchedulerStorage)
            ' An exception outside the inner Try stops the loop, so the remaining objects in
            ' e.Objects are not saved. An exception inside it skips only the rest of that object's
            ' steps.
            For Each obj As DevExpress.XtraScheduler.Appointment In e.Objects
                Dim appointmentInfo As New CLS_ScheduleAppointmentInfo()
                appointmentInfo.ScheduleConfigCode = String.Empty
                appointmentInfo.ActivityTypeName = obj.Subject
                appointmentInfo.SubActivityTypeName = CStr(obj.LabelId)
                appointmentInfo.StartDate = obj.Start
                appointmentInfo.EstimatedDate = obj.End
                appointmentInfo.Comment = obj.Description
                appointmentInfo.AllDay = obj.AllDay
                appointmentInfo.Location = obj.Location
                appointmentInfo.PercentComplete = obj.PercentComplete
                ' ToString is called directly on the mapped "ReminderInfo" value, so a Nothing
                ' value throws and ends the loop through the outer Catch.
                appointmentInfo.ReminderInfo = SchedulerStorage1.GetObjectValue(obj, "ReminderInfo").ToString()
                appointmentInfo.Type = obj.Type
                appointmentInfo.StatusId = obj.StatusId

                appointmentInfo.StartHour = obj.Start.Hour
                appointmentInfo.StartMinute = obj.Start.Minute

                ' A positive CustomField2 means the appointment already has a saved document
                ' number, so this save counts as a modification.
                If obj.CustomFields("CustomField2") > 0 Then
                    appointmentInfo.ModificationDate = Now()
                End If

                If CBool(obj.CustomFields("CustomField11")) Then
                    appointmentInfo.ReprogDate = Now()
                End If

                If appointmentInfo.StatusId = CLS_ScheduleAppointmentInfo.eStatus.CancelationDate Then
                    appointmentInfo.CancelationDate = Now()
                End If

                If appointmentInfo.StatusId = CLS_ScheduleAppointmentInfo.eStatus.EndDate Then
                    appointmentInfo.EndDate = Now()
                End If

                If obj.CustomFields("CustomField12") Is Nothing Then
                    obj.CustomFields("CustomField12") = False
                End If

                Dim resource As DevExpress.XtraScheduler.Resource = DirectCast(storage, DevExpress.XtraScheduler.SchedulerStorageBase).Resources.GetResourceById(obj.ResourceId)
                ' Only resources with a numeric Id (an agenda's NUM_DOC) are real agendas. Any other Id
                ' means no resource, and the default schedule and its book are used.
                Dim sinResource As Boolean = Not IsNumeric(resource.Id)
                ' Starts from the default schedule and is replaced by the resource's numeric Id
                ' when there is one. The resource's CustomField0 becomes the configuration code.
                Dim scheduleConfigId As Integer = Me.DefaultScheduleInfo.Id
                If Not sinResource Then
                    scheduleConfigId = CInt(resource.Id)
                    appointmentInfo.ScheduleConfigCode = CStr(resource.CustomFields("CustomField0"))
                End If

                ' CustomField0 is the book the appointment belongs to and CustomField1 is the book
                ' it was in before this save. A new appointment (0) gets the target book in both
                ' fields. An existing one moves its old book into CustomField1 first. Example:
                ' CustomField0 = 5, and the resource's book (its CustomField1) = 7, gives
                ' CustomField1 = 5 and CustomField0 = 7.
                If obj.CustomFields("CustomField0") = 0 Then
                    If sinResource Then
                        obj.CustomFields("CustomField1") = Me.DefaultScheduleInfo.BookId
                        obj.CustomFields("CustomField0") = Me.DefaultScheduleInfo.BookId
                    Else


                        obj.CustomFields("CustomField1") = resource.CustomFields("CustomField1")
                        obj.CustomFields("CustomField0") = resource.CustomFields("CustomField1")

                    End If
                Else
                    obj.CustomFields("CustomField1") = obj.CustomFields("CustomField0")
                    If sinResource Then
                        obj.CustomFields("CustomField0") = Me.DefaultScheduleInfo.BookId

                    Else
                        obj.CustomFields("CustomField0") = resource.CustomFields("CustomField1")

                    End If
                End If

                ' In the example above, 7 <> 5, so the save is treated as a move to another
                ' agenda's book.
                Dim cambioDeAgenda As Boolean = obj.CustomFields("CustomField0") <> obj.CustomFields("CustomField1")

                If Not cambioDeAgenda Then
                    ' The id is carried over only when the book does not change. After a move it
                    ' stays unset, so the appointment is saved as a new record in the target book.
                    appointmentInfo.Id = CLng(obj.CustomFields("CustomField2"))
                End If

                If appointmentInfo.Id <= 0 Then
                    ' A new record records its start as the original date. A later reprogramming
                    ' can then be compared against it.
                    appointmentInfo.OriginalDate = obj.Start
                End If


                Try
                    ' The document number is read before SaveAppointment overwrites CustomField2.
                    ' The old row can then be found after a move.
                    Dim NumDoc = CInt(obj.CustomFields("CustomField2"))

                    ' CustomField12 skips the reprogramming check. It is reset to False after
                    ' every successful save, so it only lasts for one save.
                    If Not CBool(obj.CustomFields("CustomField12")) Then
                        Dim boolFechaCambio As Boolean = False
                        Dim fechaTmp As DateTime = New DateTime()

                        If CInt(obj.CustomFields("CustomField2")) > 0 Then
                            fechaTmp = GetAppointmentStartDate(CInt(obj.CustomFields("CustomField1")), CInt(obj.CustomFields("CustomField2")))
                            ' Only the short date strings are compared. Moving an appointment from
                            ' 10:00 to 15:00 on the same day does not count as a date change, but
                            ' moving it to the next day does.
                            If appointmentInfo.StartDate.ToShortDateString <> fechaTmp.ToShortDateString Then
                                boolFechaCambio = True
                            End If
                        End If
                        If boolFechaCambio Then
                            Dim dr As DataRow = GetAppointment(CInt(obj.CustomFields("CustomField1")), NumDoc)
                            ' The stored row is read from the previous book (CustomField1) under
                            ' the old number. A reprogrammed copy is made from it before the new
                            ' values are saved.
                            CreateReprogrammedAppointment(dr)
                        End If
                    End If

                    ' Cleared on every loop pass, so a configuration set for a resource-backed
                    ' appointment does not carry over to a later appointment without a resource.
                    m_ScheduleAppointmentBAL.m_ScheduleAppointmentDAL.ScheduleConfigInfo = Nothing

                    If Not sinResource Then
                        m_ScheduleAppointmentBAL.m_ScheduleAppointmentDAL.ScheduleConfigInfo = m_ScheduleConfigBAL.GetScheduleConfig(scheduleConfigId)
                    End If

                    ' The id returned by the save becomes the appointment's document number. An
                    ' unchanged or moved appointment then saves with that number next time.
                    obj.CustomFields("CustomField2") = m_ScheduleAppointmentBAL.SaveAppointment(appointmentInfo)

                    If cambioDeAgenda Then
                        Dim bookDataset As CLS_BookDataset
                        ' After a move, the row with the old number is removed from the previous
                        ' book. The appointment then exists only in its new book.
                        bookDataset = New CLS_BookDataset(CInt(obj.CustomFields("CustomField1")), String.Format("NUM_DOC = {0}", NumDoc))

                        If Not bookDataset.HeaderTable Is Nothing AndAlso bookDataset.HeaderTable.Rows.Count > 0 Then
                            ' Delete only marks the row. The Update call on the next line writes
                            ' the deletion to the book.
                            bookDataset.HeaderTable.Rows(0).Delete()
                        End If
                        bookDataset.Update()
                    End If

                    ' Both one-save flags are cleared so the next save goes through the normal
                    ' date and status checks.
                    obj.CustomFields("CustomField12") = False
                    obj.CustomFields("CustomField11") = False
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            Next
        Catch ex As Exception
            MessageBox.Show(String.Format("OnAppointmentSave: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub OnAppointmentDeleting(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs)
        Try
            Dim apt As DevExpress.XtraScheduler.Appointment = TryCast(e.Object, DevExpress.XtraScheduler.Appointment)
            If apt IsNot Nothing Then
                If apt.CustomFields("CustomField3") IsNot Nothing Then
                    ' The same creator rule as for edits applies: only the user stored in
                    ' CustomField3 may delete the appointment.
                    If apt.CustomFields("CustomField3") <> [GLOBAL].gUsuario.Login Then
                        e.Cancel = True
                        MessageBox.Show(String.Format("No tiene permiso para borrar la actividad ""{0}"", ya que fue creada por otro usuario.", apt.Subject), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If

                If apt IsNot Nothing Then
                    ' The book row is deleted here, before the scheduler removes the appointment.
                    ' Its book is CustomField0 and its number is CustomField2. If no row matches,
                    ' Update runs with nothing to delete.
                    Dim bookDataset As New CLS_BookDataset(CInt(apt.CustomFields("CustomField0")), String.Format("NUM_DOC = {0}", CInt(apt.CustomFields("CustomField2"))))
                    If Not bookDataset.HeaderTable Is Nothing AndAlso bookDataset.HeaderTable.Rows.Count > 0 Then
                        bookDataset.HeaderTable.Rows(0).Delete()
                    End If
                    bookDataset.Update()
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("OnAppointmentDeleting: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
