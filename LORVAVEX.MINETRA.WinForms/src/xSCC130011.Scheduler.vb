' Loads a scheduler screen and enforces its rules when appointments are dragged and dropped.
' LoadSchedules drives start-up in a fixed order: it reads the configuration, calls SetupSchedule
' (which calls ScheduleMapping), binds appointment and resource data, installs the activity labels
' and the four statuses, and selects the first resource. Only after that does it attach the
' storage and control event handlers. ScheduleUserConfigInfo and TableActivities are filled during
' that load and kept for the form's lifetime. Helper failures are rethrown with a method-name
' prefix, while drop failures are only shown to the user.
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.PROCNASA
Imports DevExpress.XtraScheduler.Localization.Internal
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.mProvisioning
Imports DevExpress.XtraScheduler.Dialogs

Partial Public Class xSCC130011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region " PRIVATE ATTRIBUTES "

    ''' <summary>
    ''' Set by SetupSchedule from LoadConfiguration; it supplies the group type, the active view,
    ''' the visible hours and the time-slot length for the day and work-week views.
    ''' </summary>
    Private ScheduleUserConfigInfo As CLS_ScheduleUserConfigurationInfo
    ''' <summary>
    ''' Activity types as loaded by GetActivities, with an added "Index" column numbering the rows
    ''' 0, 1, 2… in the same order as the labels built from them.
    ''' </summary>
    Private TableActivities As DataTable

#End Region

#Region " PRIVATE "

#Region "DRAG & DROP APPOINTMENTS"
    ''' <summary>
    ''' Vets a drag-and-drop move before the scheduler accepts it. Setting both e.Allow = False and
    ''' e.Handled = True cancels the move; returning without touching e lets the drop proceed.
    ''' </summary>
    Private Sub OnAppointmentDrop(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.AppointmentDragEventArgs)
        Try
            Dim oAppointment As DevExpress.XtraScheduler.Appointment = e.EditedAppointment
            ' The bound DataRow still holds the stored values, so comparing it with
            ' e.EditedAppointment shows what the drop changed.
            Dim row As DataRow = Me.ScheduleSchedulerControl.Storage.Appointments.GetObjectRow(e.EditedAppointment).Row
            If Not row Is Nothing Then
                ' CustomField3 is mapped to the USUARIO column in ScheduleMapping, so only the
                ' login that created the activity may move it; a row with no creator value skips
                ' this check.
                If Not oAppointment.CustomFields.Item("CustomField3") Is Nothing Then
                    If oAppointment.CustomFields.Item("CustomField3") <> LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login Then
                        MessageBox.Show(String.Format("No tiene permiso para modificar la actividad ""{0}"", ya que fue creada por otro usuario.", oAppointment.Subject), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        e.Allow = False
                        e.Handled = True
                        Return
                    End If
                End If

                Dim canEditAppointment As Boolean = True
                ' Activities whose Estatus is Cancelado or Terminado skip the date check below, so
                ' no reprogramming prompt or copy is made for them.
                If row.Item("Estatus") = CLS_ScheduleAppointmentInfo.xStatus.Cancelado Then canEditAppointment = False
                If row.Item("Estatus") = CLS_ScheduleAppointmentInfo.xStatus.Terminado Then canEditAppointment = False

                If canEditAppointment Then
                    If Not row Is Nothing Then
                        Dim dFechaActual As Date = row.Item("FechaInicio")
                        ' Only the calendar day is compared, through the short date strings.
                        ' Moving an activity from 10:00 to 15:00 on the same day asks nothing;
                        ' moving it to the next day asks whether to reprogram.
                        If dFechaActual.ToShortDateString <> e.EditedAppointment.Start.ToShortDateString Then
                            If MessageBox.Show(String.Format("Desea reprogramar la actividad ""{0}"" del {1} para el {2} ", row.Item("TipoActividad"), CDate(row.Item("FechaInicio")).ToShortDateString, e.EditedAppointment.Start.ToShortDateString), "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                ' CustomField12 is an unbound Boolean field declared in
                                ' ScheduleMapping; it marks the dropped appointment as
                                ' reprogrammed before CreateReprogrammedAppointment receives the
                                ' original row.
                                e.EditedAppointment.CustomFields.Item("CustomField12") = True
                                CreateReprogrammedAppointment(row)
                            Else
                                ' Answering No cancels the drop, so the activity stays on its
                                ' original date.
                                e.Allow = False
                                e.Handled = True
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Unlike the other methods here, errors are shown and swallowed rather than rethrown,
            ' so a failure in this handler never propagates out of the drag operation.
            MessageBox.Show(String.Format("OnAppointmentDrop: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the AgendaBarEditItem caption from the checked resources. It reads only sender and
    ''' not e, which is why LoadSchedules can call it directly with Nothing.
    ''' </summary>
    Private Sub ResourcesCheckedListBoxControl_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles ResourcesCheckedListBoxControl.ItemCheck
        Dim checkedListBox As DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl = DirectCast(sender, DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl)
        Dim arrSelectedItems As New List(Of CheckedListBoxItem)
        For Each xItem As CheckedListBoxItem In checkedListBox.Items
            If xItem.CheckState = CheckState.Checked Then
                arrSelectedItems.Add(xItem)
            End If
        Next
        ' With no resource checked the caption is "(Ninguno)"; otherwise the values are joined in
        ' list order, so checked items A and C give "A, C".
        Dim sText As String = "(Ninguno)"
        If arrSelectedItems.Count > 0 Then
            sText = String.Empty
            For Each xItem As CheckedListBoxItem In arrSelectedItems
                ' An empty accumulated text marks the first item, which is added without a leading
                ' separator.
                If String.IsNullOrEmpty(sText) Then
                    sText += xItem.Value.ToString
                Else
                    sText += String.Format(", {0}", xItem.Value.ToString)
                End If
            Next
        End If
        Me.AgendaBarEditItem.EditValue = sText
    End Sub

    ''' <summary>
    ''' Runs the whole start-up sequence. Any failure is rethrown with a "LoadSchedules: " prefix
    ''' wrapped around the inner helper's own prefix.
    ''' </summary>
    Private Sub LoadSchedules()
        Try
            ' DefaultScheduleInfo is assigned from the "iAgendaSistema" configuration before
            ' anything else is set up.
            DefaultScheduleInfo = m_ScheduleConfigBAL.GetScheduleConfig("iAgendaSistema")
            ' SetupSchedule installs the field mappings, and they must be in place before the data
            ' sources below are assigned so that columns bind to the right appointment and
            ' resource properties.
            SetupSchedule()
            Me.ScheduleSchedulerControl.Storage.Appointments.DataSource = GetAppointments()
            Me.ScheduleSchedulerControl.Storage.Resources.DataSource = GetSchedulesConfig()
            ' Labels and statuses are cleared first so the lists built here replace the
            ' scheduler's defaults instead of being appended to them.
            Me.ScheduleSchedulerControl.Storage.Appointments.Labels.Clear()
            Me.ScheduleSchedulerControl.Storage.Appointments.Labels.AddRange(GetActivities)
            Me.ScheduleSchedulerControl.Storage.Appointments.Statuses.Clear()
            Me.ScheduleSchedulerControl.Storage.Appointments.Statuses.AddRange(GetStatuses)
            Me.ScheduleSchedulerControl.RefreshData()

            ' After loading, exactly the first resource (if any) is checked, and the bar caption
            ' is refreshed to match.
            Me.ResourcesCheckedListBoxControl.UnCheckAll()
            If Me.ResourcesCheckedListBoxControl.Items.Count > 0 Then
                Me.ResourcesCheckedListBoxControl.SetItemChecked(0, True)
            End If
            ResourcesCheckedListBoxControl_ItemCheck(Me.ResourcesCheckedListBoxControl, Nothing)

            ' The handlers are attached only after binding and the initial check, so none of the
            ' work done above passes through them. Both AppointmentsChanged and
            ' AppointmentsInserted are routed to OnAppointmentSave.
            AddHandler Me.SchedulerStorage1.AppointmentChanging, AddressOf Me.OnAppointmentChanging
            AddHandler Me.SchedulerStorage1.AppointmentsChanged, AddressOf OnAppointmentSave
            AddHandler Me.SchedulerStorage1.AppointmentInserting, AddressOf Me.OnAppointmentInserting
            AddHandler Me.SchedulerStorage1.AppointmentsInserted, AddressOf OnAppointmentSave
            AddHandler Me.SchedulerStorage1.AppointmentDeleting, AddressOf Me.OnAppointmentDeleting
            AddHandler Me.ScheduleSchedulerControl.AppointmentDrop, AddressOf Me.OnAppointmentDrop
        Catch ex As Exception
            Throw New Exception(String.Format("LoadSchedules: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Applies the user configuration to the scheduler and then installs the field mappings.
    ''' </summary>
    Private Sub SetupSchedule()
        Try
            Me.ScheduleUserConfigInfo = Me.LoadConfiguration
            Me.ScheduleSchedulerControl.Start = Today
            Me.ScheduleSchedulerControl.GroupType = ScheduleUserConfigInfo.GroupType
            Me.ScheduleSchedulerControl.ActiveViewType = ScheduleUserConfigInfo.ActiveViewType
            ' The hour strings go through TimeSpan.Parse: "08:00" becomes 8 hours and "18:30"
            ' becomes 18.5 hours. A string that cannot be parsed throws, which surfaces as
            ' "LoadSchedules: SetupSchedule: …".
            Me.ScheduleSchedulerControl.Views.DayView.VisibleTime.Start = TimeSpan.Parse(ScheduleUserConfigInfo.InitialHour)
            Me.ScheduleSchedulerControl.Views.DayView.VisibleTime.End = TimeSpan.Parse(ScheduleUserConfigInfo.FinalHour)
            ' Interval is a number of minutes, so 30 gives half-hour slots. The day and work-week
            ' views receive identical hours and scale.
            Me.ScheduleSchedulerControl.Views.DayView.TimeScale = TimeSpan.FromMinutes(ScheduleUserConfigInfo.Interval)
            Me.ScheduleSchedulerControl.Views.WorkWeekView.VisibleTime.Start = TimeSpan.Parse(ScheduleUserConfigInfo.InitialHour)
            Me.ScheduleSchedulerControl.Views.WorkWeekView.VisibleTime.End = TimeSpan.Parse(ScheduleUserConfigInfo.FinalHour)
            Me.ScheduleSchedulerControl.Views.WorkWeekView.TimeScale = TimeSpan.FromMinutes(ScheduleUserConfigInfo.Interval)

            Me.ScheduleMapping()
        Catch ex As Exception
            Throw New Exception(String.Format("SetupSchedule: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Builds one label per activity-type row, all white. Because the labels follow the row order,
    ''' label i corresponds to the row whose Index is i.
    ''' </summary>
    Private Function GetActivities() As List(Of AppointmentLabel)
        Dim arrLabels As List(Of AppointmentLabel) = Nothing
        Try
            Dim oActivityTypes As New CLS_ScheduleActivityTypes()
            Me.TableActivities = oActivityTypes.GetSimpleHelpTable
            ' The Index column is added only if it is missing, so reloading into a table that
            ' already has it does not add a second column.
            If Not Me.TableActivities.Columns.Contains("Index") Then
                Me.TableActivities.Columns.Add("Index", GetType(Integer))
            End If
            Dim index As Integer = 0
            For Each row As DataRow In Me.TableActivities.Rows
                row.Item("Index") = index
                index += 1
            Next
            Dim tmpLabels As New List(Of AppointmentLabel)
            Dim oAppointmentLabel As AppointmentLabel
            For Each row As System.Data.DataRow In Me.TableActivities.Rows
                oAppointmentLabel = New AppointmentLabel
                oAppointmentLabel.DisplayName = row.Item("DescrTipo")
                oAppointmentLabel.MenuCaption = row.Item("DescrTipo")
                oAppointmentLabel.Color = Color.White
                tmpLabels.Add(oAppointmentLabel)
            Next
            arrLabels = tmpLabels
        Catch ex As Exception
            ' This error prefix reads "LoadActivities", not the method name. Since errors are
            ' rethrown, the function never returns Nothing to its caller.
            Throw New Exception(String.Format("LoadActivities: {0}", ex.Message))
        End Try
        Return arrLabels
    End Function

    ''' <summary>
    ''' Builds the four custom statuses in the fixed order Programado, En curso, Terminado,
    ''' Cancelado. That order gives each status its position in the scheduler's status list, and
    ''' reordering these blocks changes which status a stored value shows.
    ''' </summary>
    Private Function GetStatuses() As List(Of AppointmentStatus)
        Dim arrStatus As List(Of AppointmentStatus) = Nothing
        Try
            Dim tmpStatus As New List(Of AppointmentStatus)
            Dim custStatus As AppointmentStatus

            custStatus = New AppointmentStatus
            custStatus.Type = AppointmentStatusType.Custom
            custStatus.DisplayName = "Programado"
            custStatus.MenuCaption = "Programado"
            custStatus.Color = Color.Yellow
            tmpStatus.Add(custStatus)

            custStatus = New AppointmentStatus
            custStatus.Type = AppointmentStatusType.Custom
            custStatus.DisplayName = "En curso"
            custStatus.MenuCaption = "En curso"
            custStatus.Color = Color.LightGreen
            tmpStatus.Add(custStatus)

            custStatus = New AppointmentStatus
            custStatus.Type = AppointmentStatusType.Custom
            custStatus.DisplayName = "Terminado"
            custStatus.MenuCaption = "Terminado"
            custStatus.Color = Color.White
            tmpStatus.Add(custStatus)

            custStatus = New AppointmentStatus
            custStatus.Type = AppointmentStatusType.Custom
            custStatus.DisplayName = "Cancelado"
            custStatus.MenuCaption = "Cancelado"
            custStatus.Color = Color.Red
            tmpStatus.Add(custStatus)
            arrStatus = tmpStatus
        Catch ex As Exception
            Throw New Exception(String.Format("LoadStatuses: {0}", ex.Message))
        End Try
        Return arrStatus
    End Function

    ''' <summary>
    ''' Tells the appointment and resource storages which data columns feed each scheduler property
    ''' and each named custom field. The custom field names used elsewhere in the form, such as
    ''' CustomField3 and CustomField12, must match the names registered here.
    ''' </summary>
    Private Sub ScheduleMapping()
        Try
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.AllDay = "AllDay"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.Description = "Comentario"
            ' The end of an appointment comes from FechaEstimada and the start from FechaInicio,
            ' the same column OnAppointmentDrop reads as the current date.
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.End = "FechaEstimada"
            ' The Label value comes from SubTipoAct and selects among the labels built by
            ' GetActivities; the Status value comes from Estatus and selects among the statuses
            ' built by GetStatuses.
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.Label = "SubTipoAct"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.Location = "Location"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.PercentComplete = "PercentComplete"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.ReminderInfo = "ReminderInfo"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.ResourceId = "ResourceId"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.Start = "FechaInicio"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.Status = "Estatus"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.Subject = "TipoActividad"
            Me.ScheduleSchedulerControl.Storage.Appointments.Mappings.Type = "Type"

            Dim mapping As New AppointmentCustomFieldMapping
            ' CustomField12 and CustomField11 have no Member, so they are not tied to a data
            ' column and carry Boolean values only on the appointment objects.
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField12", .ValueType = FieldValueType.Boolean}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)

            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField11", .ValueType = FieldValueType.Boolean}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)

            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField2", .Member = "NUM_DOC", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            ' CustomField0 and CustomField1 are both fed from the same CVE_BLOQ column.
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField0", .Member = "CVE_BLOQ", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField1", .Member = "CVE_BLOQ", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField3", .Member = "USUARIO", .ValueType = FieldValueType.String}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField4", .Member = "IdHelp1", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField5", .Member = "IdHelp2", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField6", .Member = "IdHelp3", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField7", .Member = "Ayuda1", .ValueType = FieldValueType.String}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField8", .Member = "Ayuda2", .ValueType = FieldValueType.String}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField9", .Member = "Ayuda3", .ValueType = FieldValueType.String}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)
            mapping = New AppointmentCustomFieldMapping With {.Name = "CustomField10", .Member = "Notify", .ValueType = FieldValueType.Boolean}
            Me.ScheduleSchedulerControl.Storage.Appointments.CustomFieldMappings.Add(mapping)

            ' Resources are keyed by NUM_DOC, the same column appointment CustomField2 reads.
            ' Appointments are assigned to a resource through their own ResourceId column.
            Me.ScheduleSchedulerControl.Storage.Resources.Mappings.Id = "NUM_DOC"
            Me.ScheduleSchedulerControl.Storage.Resources.Mappings.Caption = "Name"
            Dim resourceMapping As ResourceCustomFieldMapping
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField1", .Member = "BookId", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField0", .Member = "Code", .ValueType = FieldValueType.String}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField5", .Member = "Help1Id", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField6", .Member = "Help2Id", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField7", .Member = "Help3Id", .ValueType = FieldValueType.Integer}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField2", .Member = "EsAvanzada", .ValueType = FieldValueType.String}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField4", .Member = "Notificar", .ValueType = FieldValueType.Boolean}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)
            resourceMapping = New ResourceCustomFieldMapping With {.Name = "CustomField3", .Member = "SeguimientoAlTerminar", .ValueType = FieldValueType.Boolean}
            Me.ScheduleSchedulerControl.Storage.Resources.CustomFieldMappings.Add(resourceMapping)

        Catch ex As Exception
            ' Mapping failures are rethrown with a "ScheduleMapping: " prefix, which SetupSchedule
            ' and LoadSchedules then wrap in turn.
            Throw New Exception(String.Format("ScheduleMapping: {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
