// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraScheduler, a plain stand-in written from this
// project's callers only. The storage keeps its appointments: they are read from Appointments.DataSource through the
// mappings, new ones are added to the storage (and to its DataTable) with the inserting/inserted events, changes
// (BeginUpdate/EndUpdate) and deletions raise the changing/changed and deleting events and reach the DataTable, and the
// control lists those of the days its view shows from Start (a day, a work week, a week, a month), under a line that
// names those days, ordered by date or by resource as it is grouped. Its list has no time cells: a double click edits an
// appointment, dragging one onto a day of a DateNavigator (or DropAppointment) moves it there, a day chosen on the
// DateNavigator becomes Start. The ribbon items of a SchedulerBarController carry their captions; New, Open and Delete
// work on the list's selection, the view, group, navigation (back, forward, today) and zoom items set ActiveViewType,
// GroupType, Start and the day views' TimeScale. Time rulers and the other ribbon items are accepted and do nothing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;

namespace DevExpress.XtraScheduler
{
    public enum FieldValueType { Object, Integer, Decimal, DateTime, String, Boolean }
    public enum AppointmentType { Normal, Pattern, Occurrence, ChangedOccurrence, DeletedOccurrence }
    public enum AppointmentStatusType { Free, Tentative, Busy, OutOfOffice, WorkingElsewhere, Custom }
    public enum SchedulerGroupType { None, Date, Resource }
    public enum SchedulerViewType { Day, Week, Month, Timeline, WorkWeek, Gantt, FullWeek, Agenda, Year }

    public abstract class CustomFieldMapping
    {
        protected CustomFieldMapping() { }
        protected CustomFieldMapping(string name, string member, FieldValueType valueType) { Name = name; Member = member; ValueType = valueType; }
        public string Name { get; set; }
        public string Member { get; set; }
        public FieldValueType ValueType { get; set; }
    }

    public class AppointmentCustomFieldMapping : CustomFieldMapping
    {
        public AppointmentCustomFieldMapping() { }
        public AppointmentCustomFieldMapping(string name, string member, FieldValueType valueType) : base(name, member, valueType) { }
    }

    public class ResourceCustomFieldMapping : CustomFieldMapping
    {
        public ResourceCustomFieldMapping() { }
        public ResourceCustomFieldMapping(string name, string member, FieldValueType valueType) : base(name, member, valueType) { }
    }

    public class CustomFieldMappingCollection<T> : List<T> where T : CustomFieldMapping { }

    public class AppointmentMappingInfo
    {
        public string AllDay { get; set; }
        public string Description { get; set; }
        public string End { get; set; }
        public string Label { get; set; }
        public string Location { get; set; }
        public string PercentComplete { get; set; }
        public string ReminderInfo { get; set; }
        public string ResourceId { get; set; }
        public string Start { get; set; }
        public string Status { get; set; }
        public string Subject { get; set; }
        public string Type { get; set; }
    }

    public class ResourceMappingInfo
    {
        public string Id { get; set; }
        public string Caption { get; set; }
    }

    public class AppointmentLabel
    {
        public string DisplayName { get; set; }
        public string MenuCaption { get; set; }
        public Color Color { get; set; }
    }

    public class AppointmentStatus
    {
        public AppointmentStatusType Type { get; set; }
        public string DisplayName { get; set; }
        public string MenuCaption { get; set; }
        public Color Color { get; set; }
    }

    public class CustomFieldCollection
    {
        readonly Dictionary<string, object> values = new Dictionary<string, object>();
        public object this[string name]
        {
            get => values.TryGetValue(name, out var v) ? v : null;
            set => values[name] = value;
        }

        internal CustomFieldCollection Copy()
        {
            var copy = new CustomFieldCollection();
            foreach (var p in values) copy.values[p.Key] = p.Value;
            return copy;
        }
    }

    /// <summary>The resource id of an appointment that has no resource (the "any" resource).</summary>
    public sealed class EmptyResourceId
    {
        public static readonly EmptyResourceId Id = new EmptyResourceId();
        EmptyResourceId() { }
    }

    public class Appointment
    {
        Appointment saved;
        public Appointment() { }
        public Appointment(AppointmentType type) { Type = type; }
        /// <summary>
        /// Setting these properties between calls to BeginUpdate and EndUpdate is the only way a
        /// change reaches the storage here. Outside those calls, a change stays in this object: no
        /// changing or changed event is raised and no row is written. In DevExpress, a change to a
        /// stored appointment goes to its storage with the AppointmentChanging and
        /// AppointmentsChanged events.
        /// </summary>
        public string Subject { get; set; } = "";
        public string Description { get; set; } = "";
        public string Location { get; set; } = "";
        public DateTime Start { get; set; }
        public DateTime End { get; set; }
        public TimeSpan Duration { get => End - Start; set => End = Start + value; }
        public bool AllDay { get; set; }
        public int LabelId { get; set; }
        public int StatusId { get; set; }
        public object ResourceId { get; set; } = EmptyResourceId.Id;
        public int PercentComplete { get; set; }
        public bool HasReminder { get; set; }
        public AppointmentType Type { get; set; }
        public CustomFieldCollection CustomFields { get; private set; } = new CustomFieldCollection();
        internal DataRowView Row;
        internal AppointmentStorage Storage;

        /// <summary>Starts a change; EndUpdate hands it to the storage (which may refuse it), CancelUpdate undoes it.</summary>
        public void BeginUpdate() => saved = Copy();

        public void EndUpdate()
        {
            if (saved == null) return;
            if (Storage != null && !Storage.Change(this)) CancelUpdate();
            saved = null;
        }

        public void CancelUpdate()
        {
            if (saved == null) return;
            var old = saved;
            saved = null;
            Subject = old.Subject; Description = old.Description; Location = old.Location; Start = old.Start; End = old.End; AllDay = old.AllDay;
            LabelId = old.LabelId; StatusId = old.StatusId; ResourceId = old.ResourceId; PercentComplete = old.PercentComplete;
            HasReminder = old.HasReminder; Type = old.Type; CustomFields = old.CustomFields;
        }

        /// <summary>Removes the appointment from its storage unless an AppointmentDeleting handler cancels it.</summary>
        public void Delete() => Storage?.Remove(this);

        internal Appointment Copy() { var copy = (Appointment)MemberwiseClone(); copy.saved = null; copy.CustomFields = CustomFields.Copy(); return copy; }
        public override string ToString() => Start.ToString("g") + "  " + Subject;
    }

    public class Resource
    {
        public static readonly Resource Empty = new Resource { Id = EmptyResourceId.Id, Caption = "(Cualquiera)" };
        public object Id { get; set; }
        public string Caption { get; set; } = "";
        public CustomFieldCollection CustomFields { get; } = new CustomFieldCollection();
        internal DataRowView Row;
        public override string ToString() => Caption;
    }

    public class PersistentObjectCancelEventArgs : CancelEventArgs
    {
        public PersistentObjectCancelEventArgs(object obj) { Object = obj; }
        public object Object { get; }
    }

    public delegate void PersistentObjectCancelEventHandler(object sender, PersistentObjectCancelEventArgs e);

    public class PersistentObjectsEventArgs : EventArgs
    {
        public PersistentObjectsEventArgs(IList objects) { Objects = objects; }
        public IList Objects { get; }
    }

    public delegate void PersistentObjectsEventHandler(object sender, PersistentObjectsEventArgs e);

    public class AppointmentFormEventArgs : EventArgs
    {
        public AppointmentFormEventArgs(Appointment appointment) { Appointment = appointment; }
        public Appointment Appointment { get; }
        public bool OpenRecurrenceForm { get; set; }
        public DialogResult DialogResult { get; set; }
        public bool ReadOnly { get; set; }
        public bool Handled { get; set; }
    }

    public delegate void AppointmentFormEventHandler(object sender, AppointmentFormEventArgs e);

    public class AppointmentDragEventArgs : EventArgs
    {
        public AppointmentDragEventArgs(Appointment source, Appointment edited) { SourceAppointment = source; EditedAppointment = edited; }
        public Appointment SourceAppointment { get; }
        public Appointment EditedAppointment { get; }
        public bool Allow { get; set; } = true;
        public bool Handled { get; set; }
    }

    public delegate void AppointmentDragEventHandler(object sender, AppointmentDragEventArgs e);

    /// <summary>Rows of a data source read through mappings into objects (appointments or resources).</summary>
    public abstract class PersistentObjectStorage<T> where T : class
    {
        object dataSource;
        public List<T> Items { get; } = new List<T>();

        /// <summary>
        /// Items are read only when DataSource is set or when RefreshData calls Load. Rows added to
        /// or changed in the table after that are not seen until the next read. DevExpress storages
        /// follow the change notifications of a bound list.
        /// </summary>
        public object DataSource { get => dataSource; set { dataSource = value; Load(); } }

        protected DataView View
        {
            get
            {
                // A DataSet gives its first table here, and there is no DataMember to pick another
                // table. DevExpress storages use DataMember to name the table.
                var source = dataSource is DataSet ds && ds.Tables.Count > 0 ? ds.Tables[0] : dataSource;
                return source as DataView ?? (source as DataTable)?.DefaultView;
            }
        }

        internal void Load()
        {
            Items.Clear();
            var view = View;
            if (view == null) return;
            foreach (DataRowView row in view) Items.Add(Read(row));
        }

        protected abstract T Read(DataRowView row);

        protected static object Field(DataRowView row, string column) =>
            !string.IsNullOrEmpty(column) && row.Row.Table.Columns.Contains(column) && row[column] != DBNull.Value ? row[column] : null;

        protected static void ReadCustom<TMap>(DataRowView row, IEnumerable<TMap> maps, CustomFieldCollection fields) where TMap : CustomFieldMapping
        {
            foreach (var map in maps) fields[map.Name] = Field(row, map.Member);
        }

    }

    public class AppointmentStorage : PersistentObjectStorage<Appointment>, IEnumerable
    {
        readonly SchedulerStorage storage;
        internal AppointmentStorage(SchedulerStorage storage) { this.storage = storage; }

        public AppointmentMappingInfo Mappings { get; } = new AppointmentMappingInfo();
        public CustomFieldMappingCollection<AppointmentCustomFieldMapping> CustomFieldMappings { get; } = new CustomFieldMappingCollection<AppointmentCustomFieldMapping>();
        /// <summary>
        /// Labels and Statuses start empty here, while DevExpress fills both with its default
        /// labels and statuses.
        /// </summary>
        public List<AppointmentLabel> Labels { get; } = new List<AppointmentLabel>();
        public List<AppointmentStatus> Statuses { get; } = new List<AppointmentStatus>();
        public IEnumerator GetEnumerator() => Items.GetEnumerator();

        /// <summary>
        /// ReminderInfo is never read, so HasReminder stays false for every appointment read from
        /// rows. DevExpress builds reminders from that mapped column.
        /// </summary>
        protected override Appointment Read(DataRowView row)
        {
            var m = Mappings;
            var a = new Appointment { Row = row };
            a.Subject = Convert.ToString(Field(row, m.Subject));
            a.Description = Convert.ToString(Field(row, m.Description));
            a.Location = Convert.ToString(Field(row, m.Location));
            if (Field(row, m.Start) is DateTime start) a.Start = start;
            a.End = Field(row, m.End) is DateTime end ? end : a.Start;
            a.AllDay = Convert.ToBoolean(Field(row, m.AllDay) ?? false);
            a.LabelId = Convert.ToInt32(Field(row, m.Label) ?? 0);
            a.StatusId = Convert.ToInt32(Field(row, m.Status) ?? 0);
            a.PercentComplete = Convert.ToInt32(Field(row, m.PercentComplete) ?? 0);
            a.ResourceId = Field(row, m.ResourceId) ?? EmptyResourceId.Id;
            a.Type = (AppointmentType)Convert.ToInt32(Field(row, m.Type) ?? 0);
            a.Storage = this;
            ReadCustom(row, CustomFieldMappings, a.CustomFields);
            return a;
        }

        /// <summary>The data row an appointment was read from (or written to when added).</summary>
        public DataRowView GetObjectRow(Appointment appointment) => appointment?.Row;

        public object GetObjectValue(Appointment appointment, string columnName)
        {
            var row = appointment?.Row;
            return row != null && row.Row.Table.Columns.Contains(columnName) ? row[columnName] : null;
        }

        /// <summary>Adds an appointment unless an AppointmentInserting handler cancels it; its mapped fields go to a new row.</summary>
        public void Add(Appointment appointment)
        {
            var e = new PersistentObjectCancelEventArgs(appointment);
            storage.RaiseInserting(e);
            if (e.Cancel) return;
            var view = View;
            if (view != null)
            {
                appointment.Row = view.AddNew();
                Write(appointment);
            }
            appointment.Storage = this;
            Items.Add(appointment);
            storage.RaiseInserted(new PersistentObjectsEventArgs(new[] { appointment }));
        }

        /// <summary>A changed appointment: false when an AppointmentChanging handler cancels it, else written to its row.</summary>
        internal bool Change(Appointment appointment)
        {
            var e = new PersistentObjectCancelEventArgs(appointment);
            storage.RaiseChanging(e);
            if (e.Cancel) return false;
            Write(appointment);
            storage.RaiseChanged(new PersistentObjectsEventArgs(new[] { appointment }));
            return true;
        }

        /// <summary>
        /// Only AppointmentDeleting is raised here. There is no AppointmentsDeleted event after the
        /// removal, which DevExpress storages raise.
        /// </summary>
        internal void Remove(Appointment appointment)
        {
            var e = new PersistentObjectCancelEventArgs(appointment);
            storage.RaiseDeleting(e);
            if (e.Cancel) return;
            appointment.Row?.Row.Delete();
            Items.Remove(appointment);
            storage.RaiseListChanged();
        }

        /// <summary>
        /// Write leaves the Type and ReminderInfo columns untouched, so a Type read from a row is
        /// never written back. DevExpress writes those mapped fields as well.
        /// </summary>
        void Write(Appointment appointment)
        {
            var row = appointment.Row;
            if (row == null) return;
            void Put(string column, object value) { if (!string.IsNullOrEmpty(column) && row.Row.Table.Columns.Contains(column)) row[column] = value ?? DBNull.Value; }
            var m = Mappings;
            Put(m.Subject, appointment.Subject);
            Put(m.Description, appointment.Description);
            Put(m.Location, appointment.Location);
            Put(m.Start, appointment.Start);
            Put(m.End, appointment.End);
            Put(m.AllDay, appointment.AllDay);
            Put(m.Label, appointment.LabelId);
            Put(m.Status, appointment.StatusId);
            Put(m.PercentComplete, appointment.PercentComplete);
            Put(m.ResourceId, appointment.ResourceId is EmptyResourceId ? null : appointment.ResourceId);
            foreach (var map in CustomFieldMappings) Put(map.Member, appointment.CustomFields[map.Name]);
            row.EndEdit();
        }
    }

    public class ResourceStorage : PersistentObjectStorage<Resource>, IEnumerable
    {
        public ResourceMappingInfo Mappings { get; } = new ResourceMappingInfo();
        public CustomFieldMappingCollection<ResourceCustomFieldMapping> CustomFieldMappings { get; } = new CustomFieldMappingCollection<ResourceCustomFieldMapping>();
        public IEnumerator GetEnumerator() => Items.GetEnumerator();

        protected override Resource Read(DataRowView row)
        {
            var r = new Resource { Row = row, Id = Field(row, Mappings.Id), Caption = Convert.ToString(Field(row, Mappings.Caption)) };
            ReadCustom(row, CustomFieldMappings, r.CustomFields);
            return r;
        }

        public Resource GetResourceById(object id) =>
            Items.FirstOrDefault(r => Equals(r.Id, id) || r.Id != null && id != null && Convert.ToString(r.Id) == Convert.ToString(id)) ?? Resource.Empty;
    }

    public class SchedulerStorageBase : Component
    {
        public SchedulerStorageBase()
        {
            Appointments = new AppointmentStorage((SchedulerStorage)this);
        }

        public event PersistentObjectCancelEventHandler AppointmentInserting;
        public event PersistentObjectsEventHandler AppointmentsInserted;
        public event PersistentObjectCancelEventHandler AppointmentChanging;
        public event PersistentObjectsEventHandler AppointmentsChanged;
        public event PersistentObjectCancelEventHandler AppointmentDeleting;

        internal event EventHandler ListChanged;

        internal void RaiseInserting(PersistentObjectCancelEventArgs e) => AppointmentInserting?.Invoke(this, e);
        internal void RaiseInserted(PersistentObjectsEventArgs e) { AppointmentsInserted?.Invoke(this, e); RaiseListChanged(); }
        internal void RaiseChanging(PersistentObjectCancelEventArgs e) => AppointmentChanging?.Invoke(this, e);
        internal void RaiseChanged(PersistentObjectsEventArgs e) { AppointmentsChanged?.Invoke(this, e); RaiseListChanged(); }
        internal void RaiseDeleting(PersistentObjectCancelEventArgs e) => AppointmentDeleting?.Invoke(this, e);
        internal void RaiseListChanged() => ListChanged?.Invoke(this, EventArgs.Empty);

        public AppointmentStorage Appointments { get; }
        public ResourceStorage Resources { get; } = new ResourceStorage();

        public Appointment CreateAppointment(AppointmentType type) => new Appointment(type);
        public object GetObjectValue(Appointment appointment, string columnName) => Appointments.GetObjectValue(appointment, columnName);
    }

    public class SchedulerStorage : SchedulerStorageBase, ISupportInitialize
    {
        public SchedulerStorage(IContainer container) { container?.Add(this); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class TimeOfDayInterval
    {
        public TimeSpan Start { get; set; }
        public TimeSpan End { get; set; } = TimeSpan.FromDays(1);
    }

    public class TimeRuler { }

    public class SchedulerViewBase
    {
        internal SchedulerControl Control;
        public bool Enabled { get; set; } = true;

        public void SelectAppointment(Appointment appointment) => Control?.Select(appointment);
    }

    public class DayView : SchedulerViewBase
    {
        public TimeOfDayInterval VisibleTime { get; } = new TimeOfDayInterval();
        public TimeSpan TimeScale { get; set; } = TimeSpan.FromMinutes(30);
        public List<TimeRuler> TimeRulers { get; } = new List<TimeRuler>();
    }

    public class SchedulerViewRepository
    {
        internal SchedulerViewRepository(SchedulerControl control) { DayView.Control = WorkWeekView.Control = GanttView.Control = control; }
        public DayView DayView { get; } = new DayView();
        public DayView WorkWeekView { get; } = new DayView();
        public SchedulerViewBase GanttView { get; } = new SchedulerViewBase();
    }

    /// <summary>Lists the storage's appointments; a double click raises EditAppointmentFormShowing.</summary>
    public class SchedulerControl : Control, ISupportInitialize
    {
        static readonly int[] Scales = { 5, 6, 10, 15, 20, 30, 60 };
        readonly ListBox list = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, FormattingEnabled = true };
        readonly Label header = new Label { Dock = DockStyle.Top, Height = 20, TextAlign = ContentAlignment.MiddleLeft };
        SchedulerStorage storage;
        DateTime start = DateTime.Today;
        SchedulerGroupType groupType;
        SchedulerViewType activeViewType;

        public SchedulerControl()
        {
            Views = new SchedulerViewRepository(this);
            Controls.Add(list);
            Controls.Add(header);
            list.Format += (s, e) => { if (GroupType != SchedulerGroupType.None && e.ListItem is Appointment a) e.Value = ResourceCaption(a) + ":  " + a; };
            // A double click only raises EditAppointmentFormShowing through
            // ShowEditAppointmentForm. When no handler shows a form, nothing opens, unlike
            // DevExpress, which opens its own appointment form unless Handled is set.
            list.DoubleClick += (s, e) => { if (list.SelectedItem is Appointment a) ShowEditAppointmentForm(a); };
            list.MouseMove += (s, e) => { if (e.Button == MouseButtons.Left && list.SelectedItem is Appointment a) list.DoDragDrop(a, DragDropEffects.Move); };
        }

        public event AppointmentFormEventHandler EditAppointmentFormShowing;
        public event AppointmentDragEventHandler AppointmentDrop;

        public SchedulerStorage Storage
        {
            get => storage;
            set
            {
                if (storage != null) storage.ListChanged -= OnListChanged;
                storage = value;
                if (storage != null) storage.ListChanged += OnListChanged;
            }
        }
        public DateTime Start { get => start; set { start = value; ListAppointments(); } }
        public SchedulerGroupType GroupType { get => groupType; set { groupType = value; ListAppointments(); } }
        public SchedulerViewType ActiveViewType { get => activeViewType; set { activeViewType = value; ListAppointments(); } }
        public SchedulerViewRepository Views { get; }
        /// <summary>
        /// ActiveView is always DayView here, whatever ActiveViewType is. In DevExpress it is the
        /// view object of the active type, and the repository also holds week, month and timeline
        /// views.
        /// </summary>
        public SchedulerViewBase ActiveView => Views.DayView;
        public object MenuManager { get; set; }

        /// <summary>
        /// The list selects one item at a time, so this holds at most one appointment, while
        /// DevExpress allows several selected appointments.
        /// </summary>
        public List<Appointment> SelectedAppointments =>
            list.SelectedItem is Appointment a ? new List<Appointment> { a } : new List<Appointment>();

        /// <summary>Reads the storage's data sources again and lists the appointments.</summary>
        public void RefreshData()
        {
            if (Storage == null) return;
            Storage.Appointments.Load();
            Storage.Resources.Load();
            ListAppointments();
        }

        /// <summary>Raises EditAppointmentFormShowing for the appointment (a new one is added by the form that edits it).</summary>
        public void ShowEditAppointmentForm(Appointment appointment) =>
            EditAppointmentFormShowing?.Invoke(this, new AppointmentFormEventArgs(appointment));

        /// <summary>What dropping an appointment on another start does: AppointmentDrop sees the moved appointment, and
        /// unless it disallows the move the change goes to the storage.</summary>
        public void DropAppointment(Appointment appointment, DateTime start)
        {
            var source = appointment.Copy();
            appointment.BeginUpdate();
            var duration = appointment.Duration;
            appointment.Start = start;
            appointment.Duration = duration;
            var e = new AppointmentDragEventArgs(source, appointment);
            AppointmentDrop?.Invoke(this, e);
            if (e.Allow) appointment.EndUpdate(); else appointment.CancelUpdate();
        }

        internal void Select(Appointment appointment) => list.SelectedItem = appointment;

        /// <summary>The days the active view shows: Start's day, its work week (Monday to Friday), its week, its month,
        /// or a week from it (timeline).</summary>
        internal void GetVisibleDays(out DateTime from, out DateTime to)
        {
            var day = Start.Date;
            switch (ActiveViewType)
            {
                case SchedulerViewType.WorkWeek:
                case SchedulerViewType.Week:
                case SchedulerViewType.FullWeek:
                    var first = ActiveViewType == SchedulerViewType.WorkWeek ? DayOfWeek.Monday : CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek;
                    from = day.AddDays(-(((int)day.DayOfWeek - (int)first + 7) % 7));
                    to = from.AddDays(ActiveViewType == SchedulerViewType.WorkWeek ? 5 : 7);
                    break;
                case SchedulerViewType.Month:
                    from = day.AddDays(1 - day.Day);
                    to = from.AddMonths(1);
                    break;
                default:
                    from = day;
                    to = day.AddDays(ActiveViewType == SchedulerViewType.Timeline ? 7 : 1);
                    break;
            }
        }

        /// <summary>Moves Start back (-1) or forward (1) by the active view's span: a day, a week or a month.</summary>
        internal void Navigate(int direction)
        {
            GetVisibleDays(out var from, out var to);
            Start = ActiveViewType == SchedulerViewType.Month ? Start.AddMonths(direction) : Start.AddDays(direction * (to - from).Days);
        }

        /// <summary>The day view shown (day or work week), else null.</summary>
        DayView ActiveDayView => ActiveViewType == SchedulerViewType.Day ? Views.DayView : ActiveViewType == SchedulerViewType.WorkWeek ? Views.WorkWeekView : null;

        /// <summary>Zooms the day view in (-1: the next finer time scale) or out (1: the next coarser one).</summary>
        internal void Zoom(int direction)
        {
            var view = ActiveDayView;
            if (view == null) return;
            int i = Array.FindIndex(Scales, m => m >= view.TimeScale.TotalMinutes);
            i = Math.Max(0, Math.Min(Scales.Length - 1, (i < 0 ? Scales.Length - 1 : i) + direction));
            view.TimeScale = TimeSpan.FromMinutes(Scales[i]);
            ListAppointments();
        }

        string ResourceCaption(Appointment a) => Storage.Resources.GetResourceById(a.ResourceId).Caption;

        void OnListChanged(object sender, EventArgs e) => ListAppointments();

        void ListAppointments()
        {
            GetVisibleDays(out var from, out var to);
            header.Text = to == from.AddDays(1) ? from.ToString("D") : from.ToString("d") + " - " + to.AddDays(-1).ToString("d");
            if (ActiveDayView != null) header.Text += $"  ({ActiveDayView.TimeScale.TotalMinutes} min)";
            if (Storage == null) return;
            var selected = list.SelectedItem;
            list.Items.Clear();
            var shown = Storage.Appointments.Items.Where(a => a.Start < to && (a.End > from || a.Start >= from));
            shown = GroupType == SchedulerGroupType.Resource ? shown.OrderBy(ResourceCaption).ThenBy(a => a.Start)
                : GroupType == SchedulerGroupType.Date ? shown.OrderBy(a => a.Start.Date).ThenBy(ResourceCaption).ThenBy(a => a.Start)
                : shown.OrderBy(a => a.Start);
            foreach (var a in shown) list.Items.Add(a);
            if (selected != null && list.Items.Contains(selected)) list.SelectedItem = selected;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A month calendar; an appointment dragged from the scheduler onto one of its days moves to that day.</summary>
    public class DateNavigator : MonthCalendar, ISupportInitialize
    {
        public DateNavigator()
        {
            AllowDrop = true;
            DateSelected += (s, e) => { if (SchedulerControl != null) SchedulerControl.Start = e.Start; };
            DragEnter += (s, e) => e.Effect = e.Data.GetDataPresent(typeof(Appointment)) ? DragDropEffects.Move : DragDropEffects.None;
            DragDrop += (s, e) =>
            {
                var hit = HitTest(PointToClient(new Point(e.X, e.Y)));
                if (e.Data.GetData(typeof(Appointment)) is Appointment a && hit.HitArea == HitArea.Date)
                    SchedulerControl?.DropAppointment(a, hit.Time.Date + a.Start.TimeOfDay);
            };
        }

        public SchedulerControl SchedulerControl { get; set; }
        public DateTime? HotDate { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}

namespace DevExpress.XtraScheduler.UI
{
    /// <summary>Check boxes for the resources of a scheduler's storage (each item's Value is a Resource).</summary>
    public class ResourcesCheckedListBoxControl : XtraEditors.CheckedListBoxControl, ISupportInitialize
    {
        public SchedulerControl SchedulerControl { get; set; }

        /// <summary>Lists the storage's resources again, all unchecked.</summary>
        public void UnCheckAll()
        {
            // Checking or unchecking items here does not change which appointments the scheduler
            // lists. In DevExpress the checked items set which resources the scheduler shows.
            Items.Clear();
            if (SchedulerControl?.Storage != null) foreach (Resource r in SchedulerControl.Storage.Resources) Items.Add(r);
            ShowItems();
        }

        public void SetItemChecked(int index, bool value) => Box.SetItemChecked(index, value);
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Joins its items to the control: New adds an appointment through the edit form, Open edits the selected one,
    /// Delete deletes it; the view, group, navigation and zoom items set the control's view, grouping, start and time
    /// scale (the Gantt item only while the Gantt view is enabled).</summary>
    public class SchedulerBarController : Component, ISupportInitialize
    {
        static readonly Dictionary<Type, Action<SchedulerControl>> Commands = new Dictionary<Type, Action<SchedulerControl>>
        {
            [typeof(SwitchToDayViewItem)] = c => c.ActiveViewType = SchedulerViewType.Day,
            [typeof(SwitchToWorkWeekViewItem)] = c => c.ActiveViewType = SchedulerViewType.WorkWeek,
            [typeof(SwitchToWeekViewItem)] = c => c.ActiveViewType = SchedulerViewType.Week,
            [typeof(SwitchToMonthViewItem)] = c => c.ActiveViewType = SchedulerViewType.Month,
            [typeof(SwitchToTimelineViewItem)] = c => c.ActiveViewType = SchedulerViewType.Timeline,
            [typeof(SwitchToGanttViewItem)] = c => c.ActiveViewType = SchedulerViewType.Gantt,
            [typeof(GroupByNoneItem)] = c => c.GroupType = SchedulerGroupType.None,
            [typeof(GroupByDateItem)] = c => c.GroupType = SchedulerGroupType.Date,
            [typeof(GroupByResourceItem)] = c => c.GroupType = SchedulerGroupType.Resource,
            [typeof(GotoTodayItem)] = c => c.Start = DateTime.Today,
            [typeof(NavigateViewBackwardItem)] = c => c.Navigate(-1),
            [typeof(NavigateViewForwardItem)] = c => c.Navigate(1),
            [typeof(ViewZoomInItem)] = c => c.Zoom(-1),
            [typeof(ViewZoomOutItem)] = c => c.Zoom(1),
        };

        SchedulerControl control;
        public List<BarItem> BarItems { get; } = new List<BarItem>();

        public SchedulerControl Control
        {
            get => control;
            set
            {
                control = value;
                foreach (var item in BarItems)
                {
                    item.ItemClick += OnItemClick;
                    if (item is SwitchToGanttViewItem) item.Enabled = control.Views.GanttView.Enabled;
                }
            }
        }

        void OnItemClick(object sender, ItemClickEventArgs e)
        {
            var selected = control?.SelectedAppointments.FirstOrDefault();
            if (control != null && Commands.TryGetValue(e.Item.GetType(), out var command)) command(control);
            else if (e.Item is NewAppointmentItem && control?.Storage != null)
            {
                var a = control.Storage.CreateAppointment(AppointmentType.Normal);
                a.Start = control.Start.Date.AddHours(9);
                a.End = a.Start.AddMinutes(30);
                // As with a double click, the new appointment is only passed to
                // EditAppointmentFormShowing and is not added here. If no handler adds it, it is
                // dropped, whereas DevExpress would open its own form for it.
                control.ShowEditAppointmentForm(a);
            }
            else if (e.Item is EditAppointmentQueryItem && selected != null) control.ShowEditAppointmentForm(selected);
            else if (e.Item is DeleteAppointmentsItem && selected != null) selected.Delete();
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RepositoryItemDuration : XtraEditors.Repository.RepositoryItemComboBox
    {
        public bool ShowEmptyItem { get; set; }
    }

    // The items and pages with the captions they show.
    public class NewAppointmentItem : BarButtonItem { public NewAppointmentItem() { Caption = "Nueva cita"; } }
    public class NewRecurringAppointmentItem : BarButtonItem { public NewRecurringAppointmentItem() { Caption = "Nueva cita periódica"; } }
    public class NavigateViewBackwardItem : BarButtonItem { public NavigateViewBackwardItem() { Caption = "Atrás"; } }
    public class NavigateViewForwardItem : BarButtonItem { public NavigateViewForwardItem() { Caption = "Adelante"; } }
    public class GotoTodayItem : BarButtonItem { public GotoTodayItem() { Caption = "Hoy"; } }
    public class ViewZoomInItem : BarButtonItem { public ViewZoomInItem() { Caption = "Acercar"; } }
    public class ViewZoomOutItem : BarButtonItem { public ViewZoomOutItem() { Caption = "Alejar"; } }
    public class SwitchToDayViewItem : BarButtonItem { public SwitchToDayViewItem() { Caption = "Día"; } }
    public class SwitchToWorkWeekViewItem : BarButtonItem { public SwitchToWorkWeekViewItem() { Caption = "Semana laboral"; } }
    public class SwitchToWeekViewItem : BarButtonItem { public SwitchToWeekViewItem() { Caption = "Semana"; } }
    public class SwitchToMonthViewItem : BarButtonItem { public SwitchToMonthViewItem() { Caption = "Mes"; } }
    public class SwitchToTimelineViewItem : BarButtonItem { public SwitchToTimelineViewItem() { Caption = "Escala de tiempo"; } }
    public class SwitchToGanttViewItem : BarButtonItem { public SwitchToGanttViewItem() { Caption = "Gantt"; } }
    public class GroupByNoneItem : BarButtonItem { public GroupByNoneItem() { Caption = "Sin agrupar"; } }
    public class GroupByDateItem : BarButtonItem { public GroupByDateItem() { Caption = "Por fecha"; } }
    public class GroupByResourceItem : BarButtonItem { public GroupByResourceItem() { Caption = "Por recurso"; } }
    public class SwitchTimeScalesItem : BarSubItem { public SwitchTimeScalesItem() { Caption = "Escalas de tiempo"; } }
    public class ChangeScaleWidthItem : BarEditItem
    {
        public ChangeScaleWidthItem() { Caption = "Ancho de escala"; }
        public bool UseCommandCaption { get; set; }
    }
    public class SwitchTimeScalesCaptionItem : BarSubItem { public SwitchTimeScalesCaptionItem() { Caption = "Títulos de escala"; } }
    public class SwitchCompressWeekendItem : BarButtonItem { public SwitchCompressWeekendItem() { Caption = "Comprimir fin de semana"; } }
    public class SwitchShowWorkTimeOnlyItem : BarButtonItem { public SwitchShowWorkTimeOnlyItem() { Caption = "Horario laboral"; } }
    public class SwitchCellsAutoHeightItem : BarButtonItem { public SwitchCellsAutoHeightItem() { Caption = "Alto automático"; } }
    public class ChangeSnapToCellsUIItem : BarButtonItem { public ChangeSnapToCellsUIItem() { Caption = "Ajustar a celdas"; } }
    public class EditAppointmentQueryItem : BarSubItem { public EditAppointmentQueryItem() { Caption = "Abrir"; } }
    public class EditOccurrenceUICommandItem : BarButtonItem { public EditOccurrenceUICommandItem() { Caption = "Abrir esta repetición"; } }
    public class EditSeriesUICommandItem : BarButtonItem { public EditSeriesUICommandItem() { Caption = "Abrir la serie"; } }
    public class DeleteAppointmentsItem : BarSubItem { public DeleteAppointmentsItem() { Caption = "Eliminar"; } }
    public class DeleteOccurrenceItem : BarButtonItem { public DeleteOccurrenceItem() { Caption = "Eliminar esta repetición"; } }
    public class DeleteSeriesItem : BarButtonItem { public DeleteSeriesItem() { Caption = "Eliminar la serie"; } }
    public class SplitAppointmentItem : BarButtonItem { public SplitAppointmentItem() { Caption = "Dividir"; } }
    public class ChangeAppointmentStatusItem : BarSubItem { public ChangeAppointmentStatusItem() { Caption = "Estado"; } }
    public class ChangeAppointmentLabelItem : BarSubItem { public ChangeAppointmentLabelItem() { Caption = "Etiqueta"; } }
    public class ToggleRecurrenceItem : BarButtonItem { public ToggleRecurrenceItem() { Caption = "Periodicidad"; } }
    public class ChangeAppointmentReminderItem : BarEditItem { public ChangeAppointmentReminderItem() { Caption = "Recordatorio"; } }

    public class CalendarToolsRibbonPageCategory : RibbonPageCategory
    {
        public CalendarToolsRibbonPageCategory() { Text = "Herramientas de calendario"; }
        public SchedulerControl Control { get; set; }
    }

    public class AppointmentRibbonPage : RibbonPage { public AppointmentRibbonPage() { Text = "Cita"; } }
    public class HomeRibbonPage : RibbonPage { public HomeRibbonPage() { Text = "Inicio"; } }
    public class ViewRibbonPage : RibbonPage { public ViewRibbonPage() { Text = "Vista"; } }
    public class ActionsRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Acciones"; }
    public class OptionsRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Opciones"; }
    public class AppointmentRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Cita"; }
    public class NavigatorRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Navegar"; }
    public class ActiveViewRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Vista activa"; }
    public class GroupByRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Agrupar"; }
    public class TimeScaleRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Escala de tiempo"; }
    public class LayoutRibbonPageGroup : RibbonPageGroup { protected override string DefaultText => "Diseño"; }
}
