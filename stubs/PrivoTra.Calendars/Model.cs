// Stand-in for the calendar controls library (PrivoTra.Calendars): the appointment and resource model.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Windows.Forms;

namespace PrivoTra.Calendars
{
    public enum CalendarView { Daily, Weekly, Monthly, ResourceScheduler }
    public enum PrintingMode { Standard, NoBackgrounds }
    [Flags]
    public enum DaysOfWeek { None = 0, Sunday = 1, Monday = 2, Tuesday = 4, Wednesday = 8, Thursday = 16, Friday = 32, Saturday = 64 }
    public enum DrawAppointmentPart { All, Background }
    public enum ProposalDbAction { NoAction, Insert, Update, Delete }
    public enum AppointmentChangeReason { Add, Edit, Delete, DragStart, DragDrop, DragCanceled, Split }
    // The value is the length of one cell in minutes.
    public enum HoursResolutions { MinutesHalfHour = 30, Hour8 = 480 }
    public enum GrowMode { MoveOver, GrowString }
    public enum AppTerminator { None, Left, Right, Both, Arrow }
    public enum AppointmentBoxStyle { Standard, Microsoft }
    [Flags]
    public enum BehaviorOptions { None = 0, CheckIntersectMoving = 1, AllSelect = 2, VerticalLines = 4, RowHorzLines = 8, OwnerBackground = 16 }
    public enum ConnectorStyle { Straight, Elbow }
    public enum ResourceSchedulerHeaderStyle { Standard, XP }

    public class Recurrence
    {
        public DaysOfWeek DaysOfWeekMask { get; set; }
        // Every Interval-th week from the appointment's start.
        public int Interval { get; set; } = 1;
    }

    public class Appointment
    {
        DateTime start, end;
        string text = "";
        int resourceIndex;
        internal AppointmentCollection Collection;

        public Appointment() { start = end = DateTime.Today; }

        public Appointment(DateTime start, DateTime end, bool allDay, int resourceIndex)
        {
            this.start = start;
            this.end = end;
            AllDayEvent = allDay;
            this.resourceIndex = resourceIndex;
        }

        public Appointment(DateTime start, DateTime end, bool allDay, string text, int resourceIndex) : this(start, end, allDay, resourceIndex)
        {
            this.text = text;
        }

        public DateTime Start { get { return start; } set { start = value; Changed(); } }
        public DateTime End { get { return end; } set { end = value; Changed(); } }
        public string Text { get { return text; } set { text = value ?? ""; Changed(); } }
        public int ResourceIndex { get { return resourceIndex; } set { resourceIndex = value; Changed(); } }
        public string ToolTip { get; set; } = "";
        public object Tag { get; set; }
        public bool AllDayEvent { get; set; }
        public Color BusyColor { get; set; }
        public Color BackColor { get; set; }
        public Color ProgressColor { get; set; }
        public int Progress { get; set; }
        public Font Font { get; set; }
        public bool LinkWithNext { get; set; }
        public AppTerminator BeginTerminator { get; set; }
        public AppTerminator EndTerminator { get; set; }
        public bool IsRecurring { get; set; }
        public Recurrence Recurrence { get; private set; } = new Recurrence();
        public List<Appointment> Successors { get; private set; } = new List<Appointment>();

        // The calendar that shows this appointment: the current view of a combo calendar.
        internal RootCalendar View
        {
            get
            {
                Control owner = Collection == null ? null : Collection.Owner;
                ComboCalendar combo = owner as ComboCalendar;
                return combo != null ? combo.CurrentCalendar : owner as RootCalendar;
            }
        }

        void Changed()
        {
            if (Collection != null && Collection.Owner != null)
            {
                Collection.Owner.Invalidate(true);
            }
        }

        public void EnsureVisible()
        {
            if (View != null) View.EnsureVisible(this);
        }

        public void Edit()
        {
            if (View != null) View.BeginEdit(this, false, Text);
        }

        internal Appointment Clone()
        {
            Appointment copy = (Appointment)MemberwiseClone();
            copy.Collection = null;
            copy.Recurrence = new Recurrence { DaysOfWeekMask = Recurrence.DaysOfWeekMask, Interval = Recurrence.Interval };
            copy.Successors = new List<Appointment>(Successors);
            return copy;
        }

        internal void CopyFrom(Appointment source)
        {
            start = source.start; end = source.end; text = source.text; resourceIndex = source.resourceIndex;
            ToolTip = source.ToolTip; AllDayEvent = source.AllDayEvent; BusyColor = source.BusyColor;
            BackColor = source.BackColor; ProgressColor = source.ProgressColor; Progress = source.Progress;
            Font = source.Font; IsRecurring = source.IsRecurring; Recurrence = source.Recurrence;
            Changed();
        }
    }

    public class AppointmentCollection : Collection<Appointment>
    {
        internal Control Owner;

        public AppointmentCollection(Control owner) { Owner = owner; }

        public List<Appointment> Selected { get; } = new List<Appointment>();

        public void AddRange(Appointment[] appointments)
        {
            foreach (Appointment a in appointments) Add(a);
        }

        protected override void InsertItem(int index, Appointment item)
        {
            item.Collection = this;
            base.InsertItem(index, item);
            Owner.Invalidate(true);
        }

        protected override void RemoveItem(int index)
        {
            Selected.Remove(this[index]);
            this[index].Collection = null;
            base.RemoveItem(index);
            Owner.Invalidate(true);
        }

        protected override void ClearItems()
        {
            Selected.Clear();
            base.ClearItems();
            Owner.Invalidate(true);
        }
    }

    public class ResourceItem
    {
        public ResourceItem(string text) : this(text, -1) { }
        public ResourceItem(string text, int imageIndex) { Text = text; ImageIndex = imageIndex; }
        public string Text { get; set; }
        public int ImageIndex { get; set; }
    }

    public class Resource
    {
        public Color BackColor { get; set; }
        public bool ForceEmpty { get; set; }
        public List<ResourceItem> SubItems { get; } = new List<ResourceItem>();
    }

    public class ResourceCollection : Collection<Resource>
    {
        readonly Control owner;
        public ResourceCollection(Control owner) { this.owner = owner; }
        protected override void InsertItem(int index, Resource item) { base.InsertItem(index, item); owner.Invalidate(true); }
        protected override void ClearItems() { base.ClearItems(); owner.Invalidate(true); }
    }

    public class ResourceColumn
    {
        public string Caption { get; set; } = "";
        public int DataIndex { get; set; }
        public int Width { get; set; } = 60;
        public ContentAlignment TextAlign { get; set; } = ContentAlignment.MiddleLeft;
    }

    public class AppointmentEventArgs : EventArgs
    {
        public AppointmentEventArgs(Appointment appointment, AppointmentChangeReason reason, ProposalDbAction action)
        {
            Appointment = appointment; Reason = reason; ProposalDbAction = action;
        }
        public Appointment Appointment { get; private set; }
        public AppointmentChangeReason Reason { get; private set; }
        public ProposalDbAction ProposalDbAction { get; private set; }
    }

    public class PaintAppointmentEventArgs : EventArgs
    {
        public PaintAppointmentEventArgs(Graphics graphics, Appointment appointment) { Graphics = graphics; Appointment = appointment; }
        public Graphics Graphics { get; private set; }
        public Appointment Appointment { get; private set; }
        // Set by a handler that has drawn the appointment itself.
        public bool UserPaint { get; set; }
    }

    public class QueryAppointmentDragEventArgs : EventArgs
    {
        public QueryAppointmentDragEventArgs(Appointment appointment, int originalResourceIndex)
        {
            Appointment = appointment; OriginalResourceIndex = originalResourceIndex; Valid = true;
        }
        public Appointment Appointment { get; private set; }
        public int OriginalResourceIndex { get; private set; }
        public bool Valid { get; set; }
    }

    public class SplitAppointmentEventArgs : EventArgs
    {
        public SplitAppointmentEventArgs(Appointment appointment) { Appointment = appointment; }
        public Appointment Appointment { get; private set; }
        public bool Handled { get; set; }
    }

    public delegate void AppointmentEventHandler(object sender, AppointmentEventArgs args);
    public delegate void PaintAppointmentEventHandler(object sender, PaintAppointmentEventArgs args);
    public delegate void QueryAppointmentDragEventHandler(object sender, QueryAppointmentDragEventArgs args);
    public delegate void SplitAppointmentEventHandler(object sender, SplitAppointmentEventArgs args);
}
