// Stand-in for the calendar controls library (PrivoTra.Calendars): one control holding the four views,
// which share its appointments and resources, showing the one named by CurrentView.
using System;
using System.Windows.Forms;

namespace PrivoTra.Calendars
{
    public class ComboCalendar : Control
    {
        CalendarView currentView;
        MonthCalendar linkedCalendar;
        bool linking;

        public ComboCalendar()
        {
            Appointments = new AppointmentCollection(this);
            Resources = new ResourceCollection(this);
            foreach (RootCalendar view in Views)
            {
                view.Appointments = Appointments;
                view.Resources = Resources;
                view.Dock = DockStyle.Fill;
                view.Default += (s, e) => { if (Default != null) Default(this, e); };
                view.FirstDateTimeChanged += (s, e) => FollowLinked();
                Controls.Add(view);
            }
            CurrentView = CalendarView.Daily;
        }

        public DailyCalendar DailyCalendar { get; } = new DailyCalendar();
        public WeeklyCalendar WeeklyCalendar { get; } = new WeeklyCalendar();
        public MonthlyCalendar MonthlyCalendar { get; } = new MonthlyCalendar();
        public ResourceScheduler ResourceScheduler { get; } = new ResourceScheduler();
        RootCalendar[] Views { get { return new RootCalendar[] { DailyCalendar, WeeklyCalendar, MonthlyCalendar, ResourceScheduler }; } }
        public AppointmentCollection Appointments { get; private set; }
        public ResourceCollection Resources { get; private set; }
        public int CalendarVersion { get; set; }
        public event EventHandler Default;

        public CalendarView CurrentView
        {
            get { return currentView; }
            set
            {
                currentView = value;
                foreach (RootCalendar view in Views) view.Visible = view == CurrentCalendar;
                FollowLinked();
            }
        }

        public RootCalendar CurrentCalendar { get { return Views[(int)currentView]; } }

        public DateTime FirstDateTime
        {
            get { return CurrentCalendar.FirstDateTime; }
            set { foreach (RootCalendar view in Views) view.FirstDateTime = view is ResourceScheduler ? value : value.Date; }
        }

        public int VisibleDays { get { return CurrentCalendar.VisibleDays; } }

        public DateTime MaxDate
        {
            get { return CurrentCalendar.MaxDate; }
            set { foreach (RootCalendar view in Views) view.MaxDate = value; }
        }

        public PrintingMode PrintingMode
        {
            get { return CurrentCalendar.PrintingMode; }
            set { foreach (RootCalendar view in Views) view.PrintingMode = value; }
        }

        public ContextMenuStrip AppointmentMenuStrip { get { return DailyCalendar.AppointmentMenuStrip; } set { foreach (RootCalendar view in Views) view.AppointmentMenuStrip = value; } }
        public ContextMenuStrip DateTimeMenuStrip { get { return DailyCalendar.DateTimeMenuStrip; } set { foreach (RootCalendar view in Views) view.DateTimeMenuStrip = value; } }
        public ContextMenuStrip ResourceMenuStrip { get { return DailyCalendar.ResourceMenuStrip; } set { foreach (RootCalendar view in Views) view.ResourceMenuStrip = value; } }

        // The navigator: its selection sets the shown dates, and follows them.
        public MonthCalendar LinkedCalendar
        {
            get { return linkedCalendar; }
            set
            {
                linkedCalendar = value;
                if (value == null) return;
                value.DateChanged += (s, e) =>
                {
                    if (linking) return;
                    linking = true;
                    if (currentView == CalendarView.Daily) DailyCalendar.VisibleColumns = (e.End.Date - e.Start.Date).Days + 1;
                    FirstDateTime = e.Start;
                    linking = false;
                };
                FollowLinked();
            }
        }

        void FollowLinked()
        {
            if (linkedCalendar == null || linking) return;
            linking = true;
            DateTime start = FirstDateTime.Date;
            linkedCalendar.SelectionRange = new SelectionRange(start, start.AddDays(Math.Min(VisibleDays, linkedCalendar.MaxSelectionCount) - 1));
            linking = false;
        }
    }
}
