Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler

''' <summary>
''' The agenda's activity editor, opened by xSCC130011 in place of the scheduler's own form: the
''' activity's type (subject), place, start and end, label, status, agenda (resource) and comment. On
''' Guardar a new activity is added to the scheduler's storage and an existing one is changed in it, so
''' the storage's events (and the agenda's handlers on them) decide what is stored.
''' </summary>
Public Class xSCC140012
    Inherits XtraForm

    ''' <summary>
    ''' Scheduler whose Storage supplies the label, status and agenda lists for the combo boxes and
    ''' receives the activity when Guardar is clicked.
    ''' </summary>
    Private ReadOnly m_Control As SchedulerControl
    ''' <summary>
    ''' The activity being edited. Guardar writes the fields straight into this object. Whether it
    ''' is already in the storage's Items decides between adding it and updating it.
    ''' </summary>
    Private ReadOnly m_Appointment As Appointment
    ''' <summary>
    ''' With two columns, each label and editor pair added in the constructor fills one row: the
    ''' caption in column 0 and the editor in column 1.
    ''' </summary>
    Private ReadOnly m_Fields As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}

    Public ReadOnly SubjectTextEdit As New TextEdit With {.Name = "SubjectTextEdit", .Dock = DockStyle.Fill}
    Public ReadOnly LocationTextEdit As New TextEdit With {.Name = "LocationTextEdit", .Dock = DockStyle.Fill}
    Public ReadOnly StartDateEdit As New DateEdit With {.Name = "StartDateEdit", .Dock = DockStyle.Fill}
    Public ReadOnly EndDateEdit As New DateEdit With {.Name = "EndDateEdit", .Dock = DockStyle.Fill}
    Public ReadOnly LabelComboBoxEdit As New ComboBoxEdit With {.Name = "LabelComboBoxEdit", .Dock = DockStyle.Fill}
    Public ReadOnly StatusComboBoxEdit As New ComboBoxEdit With {.Name = "StatusComboBoxEdit", .Dock = DockStyle.Fill}
    Public ReadOnly ResourceComboBoxEdit As New ComboBoxEdit With {.Name = "ResourceComboBoxEdit", .Dock = DockStyle.Fill}
    Public ReadOnly DescriptionMemoEdit As New MemoEdit With {.Name = "DescriptionMemoEdit", .Dock = DockStyle.Fill, .Height = 80}
    Public WithEvents GuardarButton As New SimpleButton With {.Name = "GuardarButton", .Text = "Guardar", .Dock = DockStyle.Bottom}

    Public Sub New(ByVal Control As SchedulerControl, ByVal Apt As Appointment, ByVal OpenRecurrenceForm As Boolean)
        m_Control = Control
        m_Appointment = Apt
        Text = "Actividad"
        ClientSize = New Size(420, 330)
        StartPosition = FormStartPosition.CenterParent
        ' The order of these pairs is the order of the rows on the form.
        For Each field As KeyValuePair(Of String, Control) In {New KeyValuePair(Of String, Control)("Actividad", SubjectTextEdit), New KeyValuePair(Of String, Control)("Lugar", LocationTextEdit),
                                                              New KeyValuePair(Of String, Control)("Inicio", StartDateEdit), New KeyValuePair(Of String, Control)("Fin", EndDateEdit),
                                                              New KeyValuePair(Of String, Control)("Tipo", LabelComboBoxEdit), New KeyValuePair(Of String, Control)("Estatus", StatusComboBoxEdit),
                                                              New KeyValuePair(Of String, Control)("Agenda", ResourceComboBoxEdit), New KeyValuePair(Of String, Control)("Comentario", DescriptionMemoEdit)}
            m_Fields.Controls.Add(New Label With {.Text = field.Key, .AutoSize = True})
            m_Fields.Controls.Add(field.Value)
        Next
        ' The Fill panel is added before the Bottom button, so the button docks first and the
        ' panel takes only the space above it.
        Controls.Add(m_Fields)
        Controls.Add(GuardarButton)

        Dim storage As SchedulerStorage = m_Control.Storage
        ' Items are added in the storage's order, so an item's position equals its label id.
        ' SelectedIndex can then be read straight back as LabelId. For example, the third label is
        ' index 2, which gives LabelId 2.
        LabelComboBoxEdit.Properties.Items.AddRange(storage.Appointments.Labels.Select(Function(l) l.DisplayName).ToArray())
        ' Statuses follow the same rule: the combo index is the StatusId.
        StatusComboBoxEdit.Properties.Items.AddRange(storage.Appointments.Statuses.Select(Function(s) s.DisplayName).ToArray())
        ' Resource.Empty goes first, so the list offers "no agenda" ahead of the storage's
        ' resources.
        ResourceComboBoxEdit.Properties.Items.Add(Resource.Empty)
        ResourceComboBoxEdit.Properties.Items.AddRange(storage.Resources.Items.ToArray())
        SubjectTextEdit.EditValue = Apt.Subject
        LocationTextEdit.EditValue = Apt.Location
        StartDateEdit.EditValue = Apt.Start
        EndDateEdit.EditValue = Apt.End
        LabelComboBoxEdit.SelectedIndex = Apt.LabelId
        StatusComboBoxEdit.SelectedIndex = Apt.StatusId
        ' The resource object itself is selected, not its name, so Guardar can read it back from
        ' EditValue.
        ResourceComboBoxEdit.EditValue = storage.Resources.GetResourceById(Apt.ResourceId)
        DescriptionMemoEdit.EditValue = Apt.Description
    End Sub

    Private Sub GuardarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarButton.Click
        ' An activity the scheduler created for the form but has not stored yet is not in Items,
        ' so it is treated as new.
        Dim isNew As Boolean = Not m_Control.Storage.Appointments.Items.Contains(m_Appointment)
        ' BeginUpdate groups the property changes below so that EndUpdate reports them to the
        ' storage as one change. A new activity needs no grouping because it is added only after
        ' all its fields are set.
        If Not isNew Then m_Appointment.BeginUpdate()
        m_Appointment.Subject = CStr(SubjectTextEdit.EditValue)
        m_Appointment.Location = CStr(LocationTextEdit.EditValue)
        m_Appointment.Start = CDate(StartDateEdit.EditValue)
        m_Appointment.End = CDate(EndDateEdit.EditValue)
        ' SelectedIndex is -1 when nothing is chosen, and Math.Max turns it into 0, the first
        ' label. The same applies to the status on the next line.
        m_Appointment.LabelId = Math.Max(LabelComboBoxEdit.SelectedIndex, 0)
        m_Appointment.StatusId = Math.Max(StatusComboBoxEdit.SelectedIndex, 0)
        ' EditValue holds a Resource only when one was picked from the list. Anything else (such
        ' as typed text) fails the TryCast and falls back to Resource.Empty's id.
        m_Appointment.ResourceId = If(TryCast(ResourceComboBoxEdit.EditValue, Resource), Resource.Empty).Id
        m_Appointment.Description = CStr(DescriptionMemoEdit.EditValue)
        If isNew Then
            ' Adding to the storage raises its events, so the agenda's handlers on them decide
            ' whether the activity is kept.
            m_Control.Storage.Appointments.Add(m_Appointment)
        Else
            m_Appointment.EndUpdate()
        End If
        ' Setting DialogResult closes the modally shown form and reports OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

End Class
