// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraScheduler, a plain stand-in written from this
// project's callers only. The storage keeps its appointments: they are read from Appointments.DataSource through the
// mappings, new ones are added to the storage (and to its DataTable) with the inserting/inserted events, changes
// (BeginUpdate/EndUpdate) and deletions raise the changing/changed and deleting events and reach the DataTable, and the
// control lists them. Its list has no time cells: a double click edits an appointment, dragging one onto a day of a
// DateNavigator (or DropAppointment) moves it there, and the ribbon items New, Open and Delete of a SchedulerBarController
// work on the list's selection. Views, time rulers and the other scheduler ribbon items are accepted and do nothing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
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

        public object DataSource { get => dataSource; set { dataSource = value; Load(); } }

        protected DataView View
        {
            get
            {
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
        public List<AppointmentLabel> Labels { get; } = new List<AppointmentLabel>();
        public List<AppointmentStatus> Statuses { get; } = new List<AppointmentStatus>();
        public IEnumerator GetEnumerator() => Items.GetEnumerator();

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

        internal void Remove(Appointment appointment)
        {
            var e = new PersistentObjectCancelEventArgs(appointment);
            storage.RaiseDeleting(e);
            if (e.Cancel) return;
            appointment.Row?.Row.Delete();
            Items.Remove(appointment);
            storage.RaiseListChanged();
        }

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
        readonly ListBox list = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
        SchedulerStorage storage;

        public SchedulerControl()
        {
            Views = new SchedulerViewRepository(this);
            Controls.Add(list);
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
        public DateTime Start { get; set; } = DateTime.Today;
        public SchedulerGroupType GroupType { get; set; }
        public SchedulerViewType ActiveViewType { get; set; }
        public SchedulerViewRepository Views { get; }
        public SchedulerViewBase ActiveView => Views.DayView;
        public object MenuManager { get; set; }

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

        void OnListChanged(object sender, EventArgs e) => ListAppointments();

        void ListAppointments()
        {
            var selected = list.SelectedItem;
            list.Items.Clear();
            foreach (Appointment a in Storage.Appointments) list.Items.Add(a);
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
            Items.Clear();
            if (SchedulerControl?.Storage != null) foreach (Resource r in SchedulerControl.Storage.Resources) Items.Add(r);
            ShowItems();
        }

        public void SetItemChecked(int index, bool value) => Box.SetItemChecked(index, value);
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Joins its items to the control: New adds an appointment through the edit form, Open edits the selected one,
    /// Delete deletes it.</summary>
    public class SchedulerBarController : Component, ISupportInitialize
    {
        SchedulerControl control;
        public List<BarItem> BarItems { get; } = new List<BarItem>();

        public SchedulerControl Control
        {
            get => control;
            set
            {
                control = value;
                foreach (var item in BarItems) item.ItemClick += OnItemClick;
            }
        }

        void OnItemClick(object sender, ItemClickEventArgs e)
        {
            var selected = control?.SelectedAppointments.FirstOrDefault();
            if (e.Item is NewAppointmentItem && control?.Storage != null)
            {
                var a = control.Storage.CreateAppointment(AppointmentType.Normal);
                a.Start = control.Start.Date.AddHours(9);
                a.End = a.Start.AddMinutes(30);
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

    public class NewAppointmentItem : BarButtonItem { }
    public class NewRecurringAppointmentItem : BarButtonItem { }
    public class NavigateViewBackwardItem : BarButtonItem { }
    public class NavigateViewForwardItem : BarButtonItem { }
    public class GotoTodayItem : BarButtonItem { }
    public class ViewZoomInItem : BarButtonItem { }
    public class ViewZoomOutItem : BarButtonItem { }
    public class SwitchToDayViewItem : BarButtonItem { }
    public class SwitchToWorkWeekViewItem : BarButtonItem { }
    public class SwitchToWeekViewItem : BarButtonItem { }
    public class SwitchToMonthViewItem : BarButtonItem { }
    public class SwitchToTimelineViewItem : BarButtonItem { }
    public class SwitchToGanttViewItem : BarButtonItem { }
    public class GroupByNoneItem : BarButtonItem { }
    public class GroupByDateItem : BarButtonItem { }
    public class GroupByResourceItem : BarButtonItem { }
    public class SwitchTimeScalesItem : BarSubItem { }
    public class ChangeScaleWidthItem : BarEditItem
    {
        public bool UseCommandCaption { get; set; }
    }
    public class SwitchTimeScalesCaptionItem : BarSubItem { }
    public class SwitchCompressWeekendItem : BarButtonItem { }
    public class SwitchShowWorkTimeOnlyItem : BarButtonItem { }
    public class SwitchCellsAutoHeightItem : BarButtonItem { }
    public class ChangeSnapToCellsUIItem : BarButtonItem { }
    public class EditAppointmentQueryItem : BarSubItem { }
    public class EditOccurrenceUICommandItem : BarButtonItem { }
    public class EditSeriesUICommandItem : BarButtonItem { }
    public class DeleteAppointmentsItem : BarSubItem { }
    public class DeleteOccurrenceItem : BarButtonItem { }
    public class DeleteSeriesItem : BarButtonItem { }
    public class SplitAppointmentItem : BarButtonItem { }
    public class ChangeAppointmentStatusItem : BarSubItem { }
    public class ChangeAppointmentLabelItem : BarSubItem { }
    public class ToggleRecurrenceItem : BarButtonItem { }
    public class ChangeAppointmentReminderItem : BarEditItem { }

    public class CalendarToolsRibbonPageCategory : RibbonPageCategory
    {
        public SchedulerControl Control { get; set; }
    }

    public class AppointmentRibbonPage : RibbonPage { }
    public class HomeRibbonPage : RibbonPage { }
    public class ViewRibbonPage : RibbonPage { }
    public class ActionsRibbonPageGroup : RibbonPageGroup { }
    public class OptionsRibbonPageGroup : RibbonPageGroup { }
    public class AppointmentRibbonPageGroup : RibbonPageGroup { }
    public class NavigatorRibbonPageGroup : RibbonPageGroup { }
    public class ActiveViewRibbonPageGroup : RibbonPageGroup { }
    public class GroupByRibbonPageGroup : RibbonPageGroup { }
    public class TimeScaleRibbonPageGroup : RibbonPageGroup { }
    public class LayoutRibbonPageGroup : RibbonPageGroup { }
}
