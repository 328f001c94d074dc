// Stand-in for the calendar controls library (PrivoTra.Calendars): the resource scheduler, one row a
// resource with its left columns, time columns of HoursResolution, bars with progress and connectors.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace PrivoTra.Calendars
{
    public class ResourceScheduler : RootCalendar
    {
        const int ColumnWidth = 20, HeaderHeight = 2 * RowHeight;
        readonly HScrollBar scroll = new HScrollBar { Dock = DockStyle.Bottom };

        public ResourceScheduler()
        {
            scroll.Scroll += (s, e) => Invalidate();
            Controls.Add(scroll);
        }

        public HoursResolutions HoursResolution { get; set; } = HoursResolutions.Hour8;
        public List<ResourceColumn> LeftResourceColumns { get; } = new List<ResourceColumn>();
        public int LeftResourceWidth { get; set; } = 100;
        public ImageList ImageList { get; set; }
        public bool SplitMode { get; set; }
        public GrowMode GrowMode { get; set; }
        public ConnectorStyle ConnectorStyle { get; set; }
        public ResourceSchedulerHeaderStyle HeaderStyle { get; set; }
        public Color DatesLabelColor { get; set; } = SystemColors.Control;
        public Color DatesLabelColorSecond { get; set; } = SystemColors.Control;
        public Color ResourcesLabelColor { get; set; } = SystemColors.Control;
        public Color ResourcesLabelColorSecond { get; set; } = SystemColors.Control;

        int Slot { get { return (int)HoursResolution; } }
        int Columns(Rectangle b) { return Math.Max(1, (b.Width - LeftResourceWidth) / ColumnWidth); }
        int RowCount { get { return Math.Max(1, Resources.Count); } }
        public override int VisibleDays { get { return (int)Math.Ceiling(Columns(Area) * Slot / 1440.0); } }
        protected override Rectangle ViewBounds { get { return new Rectangle(0, 0, ClientSize.Width, ClientSize.Height - scroll.Height); } }
        // The first shown column: FirstDateTime moved by the scroll bar, or the page start when printing.
        DateTime ViewStart { get { return Printing ? first : first.AddMinutes(scroll.Value * Slot); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            // The scroll range reaches the latest appointment end.
            DateTime last = Appointments.Select(a => a.End).DefaultIfEmpty(first).Max();
            scroll.Maximum = Math.Max(0, (int)((last - first).TotalMinutes / Slot) + 1);
            scroll.LargeChange = Columns(Area);
            base.OnPaint(e);
        }

        internal override List<Cell> Cells(Rectangle b)
        {
            List<Cell> cells = new List<Cell>();
            for (int r = 0; r < RowCount; r++)
                for (int c = 0; c < Columns(b); c++)
                {
                    DateTime begin = ViewStart.AddMinutes(c * Slot);
                    cells.Add(new Cell { Bounds = new Rectangle(b.X + LeftResourceWidth + c * ColumnWidth, b.Y + HeaderHeight + r * RowHeight, ColumnWidth, RowHeight), Begin = begin, End = begin.AddMinutes(Slot), Resource = r });
                }
            return cells;
        }

        internal override int ResourceHeaderAt(Point p)
        {
            Rectangle b = Area;
            int row = (p.Y - b.Y - HeaderHeight) / RowHeight;
            return p.X < b.X + LeftResourceWidth && p.Y >= b.Y + HeaderHeight && row < RowCount ? row : -1;
        }

        protected override void DrawGrid(Graphics g, Rectangle b)
        {
            foreach (Cell c in Cells(b))
            {
                Color back = c.Resource < Resources.Count ? Resources[c.Resource].BackColor : Color.Empty;
                FillCell(g, c, back.IsEmpty ? Color.White : back);
            }
            int x = b.X + LeftResourceWidth;
            for (int c = 0; c < Columns(b); c++)
            {
                DateTime begin = ViewStart.AddMinutes(c * Slot);
                if (c == 0 || begin.TimeOfDay < TimeSpan.FromMinutes(Slot))
                {
                    int span = Math.Min(Columns(b) - c, (int)Math.Ceiling((begin.Date.AddDays(1) - begin).TotalMinutes / Slot));
                    DrawLabel(g, new Rectangle(x + c * ColumnWidth, b.Y, span * ColumnWidth, RowHeight), DatesLabelColor, DatesLabelColorSecond, begin.ToString("ddd d MMM"), StringAlignment.Near);
                }
                DrawLabel(g, new Rectangle(x + c * ColumnWidth, b.Y + RowHeight, ColumnWidth, RowHeight), DatesLabelColor, DatesLabelColorSecond, begin.ToString("HH"), StringAlignment.Center);
            }
            List<ResourceColumn> columns = LeftResourceColumns.Count > 0 ? LeftResourceColumns : new List<ResourceColumn> { new ResourceColumn() };
            for (int r = -1; r < RowCount; r++)
            {
                int left = b.X;
                for (int i = 0; i < columns.Count; i++)
                {
                    ResourceColumn col = columns[i];
                    int width = i == columns.Count - 1 ? b.X + LeftResourceWidth - left : col.Width;
                    Rectangle cell = r < 0 ? new Rectangle(left, b.Y, width, HeaderHeight) : new Rectangle(left, b.Y + HeaderHeight + r * RowHeight, width, RowHeight);
                    left += width;
                    if (r < 0)
                    {
                        DrawLabel(g, cell, ResourcesLabelColor, ResourcesLabelColorSecond, col.Caption, StringAlignment.Center);
                        continue;
                    }
                    Resource res = r < Resources.Count ? Resources[r] : null;
                    Color back = r == SelectedResource && !Printing ? Color.LightSkyBlue : res == null || res.BackColor.IsEmpty ? ResourcesLabelColor : res.BackColor;
                    ResourceItem item = res != null && col.DataIndex < res.SubItems.Count ? res.SubItems[col.DataIndex] : null;
                    if (item != null && ImageList != null && item.ImageIndex >= 0 && item.ImageIndex < ImageList.Images.Count)
                    {
                        DrawLabel(g, cell, back, back, "", StringAlignment.Near);
                        g.DrawImage(ImageList.Images[item.ImageIndex], cell.X + 2, cell.Y + 2, 16, 16);
                        cell = new Rectangle(cell.X + 18, cell.Y, cell.Width - 18, cell.Height);
                    }
                    string text = item != null ? item.Text : res == null ? "" : "Resource " + r;
                    StringAlignment align = col.TextAlign.ToString().EndsWith("Right") ? StringAlignment.Far : col.TextAlign.ToString().EndsWith("Center") ? StringAlignment.Center : StringAlignment.Near;
                    DrawLabel(g, cell, back, back, text, align);
                }
            }
        }

        internal override IEnumerable<Rectangle> Rectangles(Appointment a, Rectangle b)
        {
            if (a.ResourceIndex >= RowCount) yield break;
            // A recurring appointment is shown on its days in view; any other where it is, for scrolling.
            bool recurring = a.IsRecurring;
            foreach (KeyValuePair<DateTime, DateTime> o in Occurrences(a, recurring ? ViewStart : DateTime.MinValue, recurring ? ViewStart.AddMinutes(Columns(b) * Slot) : DateTime.MaxValue))
            {
                int x1 = b.X + LeftResourceWidth + (int)((o.Key - ViewStart).TotalMinutes * ColumnWidth / Slot);
                int x2 = b.X + LeftResourceWidth + (int)((o.Value - ViewStart).TotalMinutes * ColumnWidth / Slot);
                yield return new Rectangle(x1, b.Y + HeaderHeight + a.ResourceIndex * RowHeight + 4, Math.Max(4, x2 - x1), RowHeight - 8);
            }
        }

        // The time area, right of the resource columns and below the dates.
        protected override Rectangle AppointmentArea(Rectangle b)
        {
            return new Rectangle(b.X + LeftResourceWidth, b.Y + HeaderHeight, b.Width - LeftResourceWidth, b.Height - HeaderHeight);
        }

        // Connectors from each bar to the next one (LinkWithNext) and to its successors.
        protected override void DrawOverlay(Graphics g, Rectangle b)
        {
            g.SetClip(AppointmentArea(b));
            for (int i = 0; i < Appointments.Count; i++)
            {
                Appointment a = Appointments[i];
                IEnumerable<Appointment> targets = a.Successors;
                if (a.LinkWithNext && i + 1 < Appointments.Count) targets = targets.Concat(new[] { Appointments[i + 1] });
                foreach (Appointment next in targets)
                {
                    Rectangle[] from = GetAppointmentRectangles(a, false), to = GetAppointmentRectangles(next, false);
                    if (from.Length == 0 || to.Length == 0) continue;
                    Point p1 = new Point(from[0].Right, from[0].Top + from[0].Height / 2), p2 = new Point(to[0].Left, to[0].Top + to[0].Height / 2);
                    Point[] line = ConnectorStyle == ConnectorStyle.Elbow
                        ? new[] { p1, new Point(p1.X + 6, p1.Y), new Point(p1.X + 6, p2.Y), p2 }
                        : new[] { p1, p2 };
                    g.DrawLines(Pens.Black, line);
                    g.FillPolygon(Brushes.Black, new[] { p2, new Point(p2.X - 5, p2.Y - 4), new Point(p2.X - 5, p2.Y + 4) });
                }
            }
        }

        internal override bool Allowed(Appointment a)
        {
            // GrowString: a bar in a chain cannot start before its predecessor ends.
            int i = Appointments.IndexOf(a);
            Appointment previous = i > 0 ? Appointments[i - 1] : null;
            if (GrowMode == GrowMode.GrowString && Appointments.Any(p => (p.Successors.Contains(a) || (p == previous && p.LinkWithNext)) && p.End > a.Start))
                return false;
            return base.Allowed(a);
        }

        // In split mode a click cuts the bar at the clicked column into two linked bars.
        internal override bool BarClick(Appointment a, Cell c)
        {
            if (!SplitMode) return false;
            SplitAppointmentEventArgs args = new SplitAppointmentEventArgs(a);
            OnSplitAppointment(args);
            DateTime at = c.Begin > a.Start ? c.Begin : c.End;
            if (args.Handled || at >= a.End) return true;
            Appointment second = a.Clone();
            second.Start = at;
            second.BeginTerminator = AppTerminator.None;
            a.End = at;
            a.EndTerminator = AppTerminator.None;
            a.Successors.Clear();
            a.LinkWithNext = true;
            Appointments.Insert(Appointments.IndexOf(a) + 1, second);
            OnAppointmentChanged(new AppointmentEventArgs(a, AppointmentChangeReason.Split, ProposalDbAction.Update));
            return true;
        }

        internal override void EnsureVisible(Appointment a)
        {
            Rectangle b = Area;
            if (a.Start < ViewStart || a.Start >= ViewStart.AddMinutes(Columns(b) * Slot))
            {
                scroll.Value = Math.Max(0, Math.Min(scroll.Maximum, (int)((a.Start - first).TotalMinutes / Slot)));
                Invalidate();
            }
        }
    }
}
