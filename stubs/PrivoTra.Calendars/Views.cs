// Stand-in for the calendar controls library (PrivoTra.Calendars): the daily, weekly and monthly views.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace PrivoTra.Calendars
{
    // Day columns from FirstDate, rows of HoursResolution from FirstHour, all-day appointments on top.
    // A scroll bar moves the rows over the whole day.
    public class DailyCalendar : RootCalendar
    {
        const int HourWidth = 50;
        int visibleColumns = 1;
        TimeSpan firstHour = TimeSpan.FromHours(8);
        // Its value is the minute of the day at the top row.
        readonly VScrollBar scroll = new VScrollBar { Dock = DockStyle.Right, Maximum = 1439, Value = 480 };

        public DailyCalendar()
        {
            scroll.ValueChanged += (s, e) => Invalidate();
            Controls.Add(scroll);
        }

        public DateTime FirstDate { get { return FirstDateTime; } set { FirstDateTime = value.Date; } }
        public int VisibleColumns { get { return visibleColumns; } set { visibleColumns = Math.Max(1, value); Invalidate(); } }
        public TimeSpan FirstHour { get { return firstHour; } set { firstHour = value; ScrollTo(value); } }
        public HoursResolutions HoursResolution { get; set; } = HoursResolutions.MinutesHalfHour;
        public TimeSpan WorkHourBegin { get; set; } = TimeSpan.FromHours(8);
        public TimeSpan WorkHourEnd { get; set; } = TimeSpan.FromHours(17);
        public Color DaysLabelColor { get; set; } = SystemColors.Control;
        public Color DaysLabelColorSecond { get; set; } = SystemColors.Control;
        public Color HoursLabelColor { get; set; } = SystemColors.Control;
        public Color HoursLabelColorSecond { get; set; } = SystemColors.Control;
        public Color ResourcesLabelColor { get; set; } = SystemColors.Control;
        public Color ResourcesLabelColorSecond { get; set; } = SystemColors.Control;

        public override int VisibleDays { get { return visibleColumns; } }

        int Slot { get { return (int)HoursResolution; } }
        protected override Rectangle ViewBounds { get { return new Rectangle(0, 0, ClientSize.Width - scroll.Width, ClientSize.Height); } }
        // The time of the top row: FirstHour moved by the scroll bar, or FirstHour itself when printing.
        TimeSpan TopHour { get { return Printing ? firstHour : TimeSpan.FromMinutes(scroll.Value / Slot * Slot); } }
        void ScrollTo(TimeSpan time) { scroll.Value = Math.Min(scroll.Maximum, (int)time.TotalMinutes); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            scroll.SmallChange = Slot;
            scroll.LargeChange = Math.Max(1, Math.Min(1440, RowsFit(Area) * Slot));
            base.OnPaint(e);
        }

        int ColumnWidth(Rectangle b) { return Math.Max(1, (b.Width - HourWidth) / visibleColumns); }
        DateTime Day(int column) { return first.Date.AddDays(column); }

        List<Appointment> AllDayApps(DateTime from, DateTime to)
        {
            return Appointments.Where(a => a.AllDayEvent && Occurrences(a, from, to).Any()).ToList();
        }

        int AllDayHeight { get { return 18 * Math.Max(1, AllDayApps(Day(0), Day(visibleColumns)).Count); } }
        int RowsTop(Rectangle b) { return b.Y + RowHeight + AllDayHeight; }
        // The rows that fit below the day labels, and those of them the rest of the day fills.
        int RowsFit(Rectangle b) { return (b.Bottom - RowsTop(b)) / RowHeight; }
        int Rows(Rectangle b) { return Math.Max(0, Math.Min((int)((TimeSpan.FromDays(1) - TopHour).TotalMinutes / Slot), RowsFit(b))); }

        internal override List<Cell> Cells(Rectangle b)
        {
            List<Cell> cells = new List<Cell>();
            int w = ColumnWidth(b), top = RowsTop(b), rows = Rows(b);
            for (int c = 0; c < visibleColumns; c++)
            {
                int x = b.X + HourWidth + c * w;
                cells.Add(new Cell { Bounds = new Rectangle(x, b.Y + RowHeight, w, AllDayHeight), Begin = Day(c), End = Day(c + 1) });
                for (int r = 0; r < rows; r++)
                {
                    DateTime begin = Day(c) + TopHour + TimeSpan.FromMinutes(r * Slot);
                    cells.Add(new Cell { Bounds = new Rectangle(x, top + r * RowHeight, w, RowHeight), Begin = begin, End = begin.AddMinutes(Slot) });
                }
            }
            return cells;
        }

        protected override void DrawGrid(Graphics g, Rectangle b)
        {
            int w = ColumnWidth(b);
            foreach (Cell c in Cells(b))
            {
                bool work = c.Begin.DayOfWeek != DayOfWeek.Saturday && c.Begin.DayOfWeek != DayOfWeek.Sunday
                    && c.Begin.TimeOfDay >= WorkHourBegin && c.End - c.Begin.Date <= WorkHourEnd;
                FillCell(g, c, work ? Color.White : Color.Gainsboro);
            }
            for (int c = 0; c < visibleColumns; c++)
                DrawLabel(g, new Rectangle(b.X + HourWidth + c * w, b.Y, w, RowHeight), DaysLabelColor, DaysLabelColorSecond, Day(c).ToString("ddd d MMM"), StringAlignment.Center);
            int top = RowsTop(b), rows = Rows(b);
            DrawLabel(g, new Rectangle(b.X, b.Y, HourWidth, top - b.Y), HoursLabelColor, HoursLabelColorSecond, "", StringAlignment.Center);
            for (int r = 0; r < rows; r++)
                DrawLabel(g, new Rectangle(b.X, top + r * RowHeight, HourWidth, RowHeight), HoursLabelColor, HoursLabelColorSecond, DateTime.Today.Add(TopHour).AddMinutes(r * Slot).ToString("t"), StringAlignment.Far);
        }

        internal override IEnumerable<Rectangle> Rectangles(Appointment a, Rectangle b)
        {
            int w = ColumnWidth(b);
            DateTime end = Day(visibleColumns);
            if (a.AllDayEvent)
            {
                int lane = AllDayApps(Day(0), end).IndexOf(a);
                foreach (KeyValuePair<DateTime, DateTime> o in Occurrences(a, Day(0), end))
                {
                    int c1 = Math.Max(0, (int)(o.Key.Date - Day(0)).TotalDays);
                    int c2 = Math.Min(visibleColumns - 1, (int)(LastDay(o.Key, o.Value) - Day(0)).TotalDays);
                    yield return new Rectangle(b.X + HourWidth + c1 * w + 2, b.Y + RowHeight + Math.Max(0, lane) * 18 + 1, (c2 - c1 + 1) * w - 4, 16);
                }
                yield break;
            }
            int rowsTop = RowsTop(b);
            for (int c = 0; c < visibleColumns; c++)
            {
                DateTime top = Day(c) + TopHour;
                foreach (KeyValuePair<DateTime, DateTime> o in Occurrences(a, Day(c), Day(c + 1)))
                {
                    DateTime s = o.Key > top ? o.Key : top, e = o.Value < Day(c + 1) ? o.Value : Day(c + 1);
                    if (e <= s) continue;
                    int lanes, lane = Lane(a, Day(c), out lanes);
                    int y1 = rowsTop + (int)((s - top).TotalMinutes * RowHeight / Slot);
                    int y2 = rowsTop + (int)((e - top).TotalMinutes * RowHeight / Slot);
                    int lw = (w - 8) / lanes;
                    yield return new Rectangle(b.X + HourWidth + c * w + 2 + lane * lw, y1, lw, Math.Max(4, y2 - y1));
                }
            }
        }

        // Side-by-side lanes for appointments that overlap on one day.
        int Lane(Appointment a, DateTime day, out int lanes)
        {
            List<DateTime> laneEnds = new List<DateTime>();
            int result = 0;
            var spans = Appointments.Where(x => !x.AllDayEvent).SelectMany(x => Occurrences(x, day, day.AddDays(1)).Select(o => new { x, o }))
                .OrderBy(p => p.o.Key).ToList();
            foreach (var p in spans)
            {
                int lane = laneEnds.FindIndex(e => e <= p.o.Key);
                if (lane < 0) { lane = laneEnds.Count; laneEnds.Add(p.o.Value); } else laneEnds[lane] = p.o.Value;
                if (p.x == a) result = lane;
            }
            lanes = Math.Max(1, laneEnds.Count);
            return result;
        }

        internal override void EnsureVisible(Appointment a)
        {
            if (a.Start < Day(0) || a.Start >= Day(visibleColumns)) FirstDate = a.Start;
            if (!a.AllDayEvent && (a.Start.TimeOfDay < TopHour || a.Start.TimeOfDay >= TopHour + TimeSpan.FromMinutes(Rows(Area) * Slot)))
                ScrollTo(a.Start.TimeOfDay);
        }
    }

    // Weeks of seven day cells, each listing its appointments.
    public abstract class DayGridCalendar : RootCalendar
    {
        const int LineHeight = 16;
        public Color DaysLabelColor { get; set; } = SystemColors.Control;
        public Color DaysLabelColorSecond { get; set; } = SystemColors.Control;
        public DateTime FirstDate { get { return FirstDateTime; } set { FirstDateTime = value.Date; } }
        protected abstract int Weeks { get; }
        protected virtual DateTime GridStart { get { return first.Date; } }
        public override int VisibleDays { get { return Weeks * 7; } }

        internal override List<Cell> Cells(Rectangle b)
        {
            List<Cell> cells = new List<Cell>();
            int w = b.Width / 7, h = (b.Height - RowHeight) / Weeks;
            for (int i = 0; i < Weeks * 7; i++)
            {
                DateTime d = GridStart.AddDays(i);
                cells.Add(new Cell { Bounds = new Rectangle(b.X + i % 7 * w, b.Y + RowHeight + i / 7 * h, w, h), Begin = d, End = d.AddDays(1) });
            }
            return cells;
        }

        protected override void DrawGrid(Graphics g, Rectangle b)
        {
            int w = b.Width / 7;
            DateTimeFormatInfo names = CultureInfo.CurrentCulture.DateTimeFormat;
            foreach (Cell c in Cells(b))
            {
                FillCell(g, c, Weeks > 1 && c.Begin.Month != first.Month ? Color.WhiteSmoke : Color.White);
                g.DrawString(c.Begin.ToString(c.Begin.Day == 1 ? "d MMM" : "%d"), Font, Brushes.Black, c.Bounds.X + 2, c.Bounds.Y + 1);
            }
            for (int i = 0; i < 7; i++)
                DrawLabel(g, new Rectangle(b.X + i * w, b.Y, w, RowHeight), DaysLabelColor, DaysLabelColorSecond, names.GetDayName(GridStart.AddDays(i).DayOfWeek), StringAlignment.Center);
        }

        internal override IEnumerable<Rectangle> Rectangles(Appointment a, Rectangle b)
        {
            foreach (Cell c in Cells(b))
            {
                List<Appointment> day = Appointments.Where(x => Occurrences(x, c.Begin, c.End).Any())
                    .OrderBy(x => Occurrences(x, c.Begin, c.End).First().Key).ToList();
                if (!day.Contains(a) && Occurrences(a, c.Begin, c.End).Any()) day.Add(a);
                int i = day.IndexOf(a);
                if (i >= 0) yield return new Rectangle(c.Bounds.X + 2, c.Bounds.Y + LineHeight + i * LineHeight, c.Bounds.Width - 4, LineHeight - 1);
            }
        }

        internal override void EnsureVisible(Appointment a)
        {
            if (a.Start < GridStart || a.Start >= GridStart.AddDays(VisibleDays)) FirstDate = a.Start;
        }
    }

    public class WeeklyCalendar : DayGridCalendar
    {
        protected override int Weeks { get { return 1; } }
    }

    // Six weeks from the week of FirstDate.
    public class MonthlyCalendar : DayGridCalendar
    {
        protected override int Weeks { get { return 6; } }
        protected override DateTime GridStart { get { return WeekStart(first); } }
    }
}
