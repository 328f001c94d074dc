// Stand-in for the calendar controls library (PrivoTra.Calendars): the base control of the views,
// with the one painter, the mouse and keys, in-place editing and printing that they share.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using PrivoTra.Core;

namespace PrivoTra.Calendars
{
    // One cell of a view's grid: a time span in a resource row.
    internal class Cell
    {
        public Rectangle Bounds;
        public DateTime Begin, End;
        public int Resource;
    }

    public abstract class RootCalendar : Control
    {
        public static readonly DateTime MaxDateTime = DateTime.MaxValue;
        protected const int RowHeight = 20;
        protected DateTime first = DateTime.Today;
        Rectangle? printArea;
        Appointment dragApp, editApp;
        Cell dragOrigin, anchor, lastCell;
        DateTime dragStart, dragEnd, validStart, validEnd;
        int dragResource, validResource;
        bool dragging, editNew, menuShown, controlClick;
        TextBox editor;

        protected RootCalendar()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = Color.White;
            Appointments = new AppointmentCollection(this);
            Resources = new ResourceCollection(this);
        }

        public AppointmentCollection Appointments { get; internal set; }
        public ResourceCollection Resources { get; internal set; }
        public int CalendarVersion { get; set; }
        public ContextMenuStrip AppointmentMenuStrip { get; set; }
        public ContextMenuStrip DateTimeMenuStrip { get; set; }
        public ContextMenuStrip ResourceMenuStrip { get; set; }
        public PrintingMode PrintingMode { get; set; }
        public BehaviorOptions BehaviorsOptions { get; set; }
        public AppointmentBoxStyle AppointmentBoxStyle { get; set; }
        public DateTime MaxDate { get; set; } = MaxDateTime;
        public DateTime SelectedDateBegin { get; set; }
        public DateTime SelectedDateEnd { get; set; }
        public int SelectedResource { get { return selectedResource; } set { selectedResource = value; Invalidate(); } }
        int selectedResource;

        public DateTime FirstDateTime
        {
            get { return first; }
            set { first = value; Invalidate(); if (FirstDateTimeChanged != null) FirstDateTimeChanged(this, EventArgs.Empty); }
        }

        internal event EventHandler FirstDateTimeChanged;

        // The number of days one page or screen shows.
        public abstract int VisibleDays { get; }

        public event EventHandler Default;
        public event AppointmentEventHandler AppointmentChanged;
        public event PaintAppointmentEventHandler PaintAppointment;
        public event QueryAppointmentDragEventHandler QueryAppointmentDrag;
        public event SplitAppointmentEventHandler SplitAppointment;

        protected virtual void OnDefault(EventArgs e) { if (Default != null) Default(this, e); }
        protected virtual void OnAppointmentChanged(AppointmentEventArgs e) { if (AppointmentChanged != null) AppointmentChanged(this, e); Invalidate(); }
        protected virtual void OnSplitAppointment(SplitAppointmentEventArgs e) { if (SplitAppointment != null) SplitAppointment(this, e); }

        protected bool Printing { get { return printArea.HasValue; } }
        protected bool NoFills { get { return Printing && PrintingMode == PrintingMode.NoBackgrounds; } }
        // The area the view is laid out in: the client area, or the page while printing.
        protected Rectangle Area { get { return printArea ?? ViewBounds; } }
        protected virtual Rectangle ViewBounds { get { return ClientRectangle; } }
        // The part of the area b that appointments are shown in.
        protected virtual Rectangle AppointmentArea(Rectangle b) { return b; }

        internal abstract List<Cell> Cells(Rectangle b);
        // The rectangles of the appointment, unclipped, in the area b.
        internal abstract IEnumerable<Rectangle> Rectangles(Appointment a, Rectangle b);
        protected abstract void DrawGrid(Graphics g, Rectangle b);
        internal abstract void EnsureVisible(Appointment a);

        public Rectangle[] GetAppointmentRectangles(Appointment appointment, bool visibleOnly)
        {
            Rectangle b = Area;
            IEnumerable<Rectangle> rects = Rectangles(appointment, b);
            if (visibleOnly)
            {
                rects = rects.Select(r => Rectangle.Intersect(r, AppointmentArea(b))).Where(r => r.Width > 0 && r.Height > 0);
            }
            return rects.ToArray();
        }

        // The spans of the appointment in [from, to): one, or one per recurrence day.
        internal static IEnumerable<KeyValuePair<DateTime, DateTime>> Occurrences(Appointment a, DateTime from, DateTime to)
        {
            TimeSpan length = a.End - a.Start;
            if (!a.IsRecurring)
            {
                if (a.Start < to && (a.End > from || (a.Start >= from && a.End == a.Start)))
                    yield return new KeyValuePair<DateTime, DateTime>(a.Start, a.End);
                yield break;
            }
            DateTime weekOfStart = WeekStart(a.Start);
            int interval = Math.Max(1, a.Recurrence.Interval);
            for (DateTime d = (from.Date > a.Start.Date ? from.Date : a.Start.Date); d < to; d = d.AddDays(1))
            {
                int weeks = (int)((WeekStart(d) - weekOfStart).TotalDays / 7);
                if (((int)a.Recurrence.DaysOfWeekMask & (1 << (int)d.DayOfWeek)) != 0 && weeks % interval == 0)
                    yield return new KeyValuePair<DateTime, DateTime>(d + a.Start.TimeOfDay, d + a.Start.TimeOfDay + length);
            }
        }

        internal static DateTime WeekStart(DateTime d)
        {
            int back = ((int)d.DayOfWeek - (int)CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) % 7;
            return d.Date.AddDays(-back);
        }

        // The last day an appointment covers: an end at midnight belongs to the day before.
        internal static DateTime LastDay(DateTime start, DateTime end)
        {
            return end > start && end.TimeOfDay == TimeSpan.Zero ? end.Date.AddDays(-1) : end.Date;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Render(e.Graphics);
        }

        void Render(Graphics g)
        {
            Rectangle b = Area;
            g.SetClip(b);
            DrawGrid(g, b);
            g.SetClip(AppointmentArea(b));
            foreach (Appointment a in Appointments.ToList())
            {
                if (GetAppointmentRectangles(a, true).Length == 0) continue;
                PaintAppointmentEventArgs args = new PaintAppointmentEventArgs(g, a);
                if (PaintAppointment != null) PaintAppointment(this, args);
                if (!args.UserPaint) DrawAppointment(g, a);
            }
            g.SetClip(b);
            DrawOverlay(g, b);
            g.ResetClip();
        }

        protected virtual void DrawOverlay(Graphics g, Rectangle b) { }

        public void DrawAppointment(Graphics g, Appointment appointment)
        {
            DrawAppointment(g, appointment, DrawAppointmentPart.All);
        }

        public void DrawAppointment(Graphics g, Appointment appointment, DrawAppointmentPart part)
        {
            Rectangle area = AppointmentArea(Area);
            Rectangle[] all = GetAppointmentRectangles(appointment, false);
            foreach (Rectangle whole in all)
            {
                Rectangle r = Rectangle.Intersect(whole, area);
                if (r.Width <= 0 || r.Height <= 0) continue;
                if (!NoFills)
                {
                    using (Brush brush = new SolidBrush(appointment.BackColor.IsEmpty ? Color.White : appointment.BackColor))
                        g.FillRectangle(brush, r);
                    if (!appointment.BusyColor.IsEmpty)
                        using (Brush brush = new SolidBrush(appointment.BusyColor))
                            g.FillRectangle(brush, Rectangle.Intersect(r, new Rectangle(whole.X, whole.Y, 5, whole.Height)));
                }
                if (part == DrawAppointmentPart.Background) continue;
                if (appointment.Progress > 0 && !appointment.ProgressColor.IsEmpty && !NoFills)
                    using (Brush brush = new SolidBrush(appointment.ProgressColor))
                        g.FillRectangle(brush, Rectangle.Intersect(r, new Rectangle(whole.X, whole.Bottom - whole.Height / 3, (int)(whole.Width * (long)Math.Min(100, appointment.Progress) / 100), whole.Height / 3)));
                bool selected = Appointments.Selected.Contains(appointment) && !Printing;
                using (Pen pen = new Pen(Color.Black, selected ? 3 : 1))
                    g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1);
                Rectangle textArea = new Rectangle(r.X + 6, r.Y + 1, r.Width - 7, r.Height - 2);
                g.DrawString(appointment.Text, appointment.Font ?? Font, Brushes.Black, textArea);
            }
            if (all.Length > 0 && part == DrawAppointmentPart.All)
            {
                DrawTerminator(g, appointment.BeginTerminator, all[0].Left, all[0].Top + all[0].Height / 2);
                DrawTerminator(g, appointment.EndTerminator, all[all.Length - 1].Right, all[all.Length - 1].Top + all[0].Height / 2);
            }
        }

        static void DrawTerminator(Graphics g, AppTerminator t, int x, int y)
        {
            Point[] shape;
            switch (t)
            {
                case AppTerminator.Left: shape = new[] { new Point(x - 5, y), new Point(x + 3, y - 6), new Point(x + 3, y + 6) }; break;
                case AppTerminator.Right: shape = new[] { new Point(x + 5, y), new Point(x - 3, y - 6), new Point(x - 3, y + 6) }; break;
                case AppTerminator.Both: shape = new[] { new Point(x - 6, y), new Point(x, y - 6), new Point(x + 6, y), new Point(x, y + 6) }; break;
                case AppTerminator.Arrow: shape = new[] { new Point(x + 8, y), new Point(x, y - 5), new Point(x, y + 5) }; break;
                default: return;
            }
            g.FillPolygon(Brushes.Black, shape);
        }

        // Fills a label with its two colours, unless printing without backgrounds.
        protected void DrawLabel(Graphics g, Rectangle r, Color color, Color second, string text, StringAlignment align)
        {
            if (!NoFills && r.Width > 0 && r.Height > 0)
                using (Brush brush = new LinearGradientBrush(r, color, second, 90f))
                    g.FillRectangle(brush, r);
            g.DrawRectangle(Pens.Gray, r);
            using (StringFormat format = new StringFormat { Alignment = align, LineAlignment = StringAlignment.Center, Trimming = StringTrimming.Character, FormatFlags = StringFormatFlags.NoWrap })
                g.DrawString(text, Font, Brushes.Black, r, format);
        }

        internal void FillCell(Graphics g, Cell c, Color color)
        {
            bool selected = c.Resource == SelectedResource && c.Begin >= SelectedDateBegin && c.End <= SelectedDateEnd && !Printing;
            if (!NoFills || selected)
                using (Brush brush = new SolidBrush(selected ? Color.LightSkyBlue : color))
                    g.FillRectangle(brush, c.Bounds);
            g.DrawRectangle(Pens.LightGray, c.Bounds);
        }

        public void Print(Graphics g, Rectangle bounds)
        {
            printArea = bounds;
            try { Render(g); } finally { printArea = null; }
        }

        // Draws the page of printInfo: it starts Page x VisibleDays after FirstDateTime.
        public void Print(Graphics g, PrintInformation printInfo)
        {
            DateTime saved = first;
            printInfo.Calendar = this;
            first = first.AddDays(printInfo.Page * VisibleDays);
            try { Print(g, printInfo.Bounds); } finally { first = saved; }
        }

        internal Appointment AppointmentAt(Point p)
        {
            return Appointments.Reverse().FirstOrDefault(a => GetAppointmentRectangles(a, true).Any(r => r.Contains(p)));
        }

        internal Cell CellAt(Point p)
        {
            return Cells(Area).FirstOrDefault(c => c.Bounds.Contains(p));
        }

        // The resource row of a header at p, or -1.
        internal virtual int ResourceHeaderAt(Point p) { return -1; }

        // A click on a bar; true when the view has handled it (a split).
        internal virtual bool BarClick(Appointment a, Cell c) { return false; }

        // Whether the place the dragged appointment is at may be kept.
        internal virtual bool Allowed(Appointment a)
        {
            if ((BehaviorsOptions & BehaviorOptions.CheckIntersectMoving) != 0 && Appointments.Any(o => o != a && !o.IsRecurring && o.ResourceIndex == a.ResourceIndex && o.Start < a.End && a.Start < o.End))
                return false;
            QueryAppointmentDragEventArgs args = new QueryAppointmentDragEventArgs(a, dragResource);
            if (QueryAppointmentDrag != null) QueryAppointmentDrag(this, args);
            return args.Valid;
        }

        void Select(Appointment a)
        {
            Appointments.Selected.Clear();
            if (a != null) Appointments.Selected.Add(a);
            Invalidate();
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            Appointment hit = AppointmentAt(e.Location);
            Cell cell = CellAt(e.Location);
            int header = ResourceHeaderAt(e.Location);
            if (header >= 0) SelectedResource = header;
            if (e.Button == MouseButtons.Right)
            {
                Select(hit);
                if (hit == null && cell != null) SelectCell(cell);
                ContextMenuStrip menu = hit != null ? AppointmentMenuStrip : header >= 0 ? ResourceMenuStrip : cell != null ? DateTimeMenuStrip : null;
                menuShown = menu != null;
                if (menu != null) menu.Show(this, e.Location);
                return;
            }
            if (e.Button != MouseButtons.Left) return;
            if (cell != null) SelectCell(cell);
            if (hit != null && controlClick)
            {
                // Ctrl+click adds the appointment to the selection, or takes it out.
                if (!Appointments.Selected.Remove(hit)) Appointments.Selected.Add(hit);
                Invalidate();
            }
            else if (hit != null)
            {
                Select(hit);
                if (cell != null && BarClick(hit, cell)) return;
                dragApp = hit;
                dragOrigin = lastCell = cell;
                dragStart = validStart = hit.Start;
                dragEnd = validEnd = hit.End;
                dragResource = validResource = hit.ResourceIndex;
                dragging = false;
            }
            else if (cell != null)
            {
                Select(null);
                anchor = cell;
            }
        }

        void SelectCell(Cell cell)
        {
            // A click inside the selected range keeps it, so a double-click can act on all of it.
            if (cell.Begin >= SelectedDateBegin && cell.End <= SelectedDateEnd && cell.Resource == SelectedResource) return;
            SelectedDateBegin = cell.Begin;
            SelectedDateEnd = cell.End;
            SelectedResource = cell.Resource;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (e.Button != MouseButtons.Left) return;
            Cell cell = CellAt(e.Location);
            if (cell == null) return;
            if (dragApp != null && dragOrigin != null)
            {
                if (lastCell != null && cell.Begin == lastCell.Begin && cell.Resource == lastCell.Resource) return;
                lastCell = cell;
                if (!dragging)
                {
                    dragging = true;
                    OnAppointmentChanged(new AppointmentEventArgs(dragApp, AppointmentChangeReason.DragStart, ProposalDbAction.NoAction));
                }
                TimeSpan delta = cell.Begin - dragOrigin.Begin;
                dragApp.Start = dragStart + delta;
                dragApp.End = dragEnd + delta;
                dragApp.ResourceIndex = Math.Max(0, dragResource + cell.Resource - dragOrigin.Resource);
                if (Allowed(dragApp))
                {
                    validStart = dragApp.Start; validEnd = dragApp.End; validResource = dragApp.ResourceIndex;
                }
                else
                {
                    dragApp.Start = validStart; dragApp.End = validEnd; dragApp.ResourceIndex = validResource;
                }
            }
            else if (anchor != null)
            {
                SelectedDateBegin = anchor.Begin < cell.Begin ? anchor.Begin : cell.Begin;
                SelectedDateEnd = anchor.End > cell.End ? anchor.End : cell.End;
                Invalidate();
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (dragApp != null && dragging)
            {
                Appointment a = dragApp;
                dragApp = null;
                OnAppointmentChanged(new AppointmentEventArgs(a, AppointmentChangeReason.DragDrop, ProposalDbAction.Update));
            }
            dragApp = null;
            anchor = null;
        }

        protected override void WndProc(ref Message m)
        {
            const int WM_CONTEXTMENU = 0x007B, WM_LBUTTONDOWN = 0x0201, MK_CONTROL = 0x0008;
            // Whether Ctrl is held at a left click.
            if (m.Msg == WM_LBUTTONDOWN) controlClick = ((long)m.WParam & MK_CONTROL) != 0;
            // The general context menu is left out where a right-click has shown a more specific one.
            if (m.Msg == WM_CONTEXTMENU && menuShown)
            {
                menuShown = false;
                return;
            }
            base.WndProc(ref m);
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            dragApp = null;
            if (HasSelection) OnDefault(e);
        }

        // Default acts on the selected appointment or cells.
        bool HasSelection { get { return Appointments.Selected.Count > 0 || SelectedDateEnd > SelectedDateBegin; } }

        protected override bool IsInputKey(Keys keyData)
        {
            return keyData == Keys.Enter || keyData == Keys.Escape || base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.KeyCode == Keys.Escape && dragApp != null && dragging)
            {
                Appointment a = dragApp;
                dragApp = null;
                a.Start = dragStart; a.End = dragEnd; a.ResourceIndex = dragResource;
                OnAppointmentChanged(new AppointmentEventArgs(a, AppointmentChangeReason.DragCanceled, ProposalDbAction.NoAction));
            }
            else if (e.KeyCode == Keys.Delete) Delete();
            else if (e.KeyCode == Keys.Enter && HasSelection) OnDefault(EventArgs.Empty);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (char.IsControl(e.KeyChar)) return;
            if (Appointments.Selected.Count > 0)
            {
                Appointment a = Appointments.Selected[0];
                BeginEdit(a, false, a.Text + e.KeyChar);
            }
            else if (SelectedDateEnd > SelectedDateBegin)
            {
                bool allDay = SelectedDateBegin.TimeOfDay == TimeSpan.Zero && SelectedDateEnd.TimeOfDay == TimeSpan.Zero;
                BeginEdit(new Appointment(SelectedDateBegin, SelectedDateEnd, allDay, SelectedResource), true, e.KeyChar.ToString());
            }
        }

        // Shows the in-place text box over the appointment; Enter or leaving it commits.
        internal void BeginEdit(Appointment a, bool isNew, string text)
        {
            EndEdit(false);
            Rectangle[] rects = GetAppointmentRectangles(a, true);
            if (rects.Length == 0) return;
            editApp = a;
            editNew = isNew;
            editor = new TextBox { Bounds = new Rectangle(rects[0].X, rects[0].Y, Math.Max(60, rects[0].Width), Math.Max(20, rects[0].Height)), Text = text };
            editor.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape)
                {
                    e.Handled = true;
                    EndEdit(e.KeyCode == Keys.Enter);
                }
            };
            editor.Leave += (s, e) => EndEdit(true);
            Controls.Add(editor);
            editor.Focus();
            editor.SelectionStart = text.Length;
        }

        internal void EndEdit(bool commit)
        {
            TextBox box = editor;
            if (box == null) return;
            Appointment a = editApp;
            editor = null;
            editApp = null;
            Focus();
            Controls.Remove(box);
            box.Dispose();
            Invalidate();
            if (!commit) return;
            a.Text = box.Text;
            if (editNew)
            {
                Appointments.Add(a);
                Select(a);
                OnAppointmentChanged(new AppointmentEventArgs(a, AppointmentChangeReason.Add, ProposalDbAction.Insert));
            }
            else
            {
                OnAppointmentChanged(new AppointmentEventArgs(a, AppointmentChangeReason.Edit, ProposalDbAction.Update));
            }
        }

        // Removes the selected appointments.
        public void Delete()
        {
            foreach (Appointment a in Appointments.Selected.ToList())
            {
                Appointments.Remove(a);
                OnAppointmentChanged(new AppointmentEventArgs(a, AppointmentChangeReason.Delete, ProposalDbAction.Delete));
            }
        }

        public OpenedAppointment OpenAppointment()
        {
            return Appointments.Selected.Count == 0 ? null : new OpenedAppointment(this, Appointments.Selected[0]);
        }

        internal void Accepted(Appointment a)
        {
            OnAppointmentChanged(new AppointmentEventArgs(a, AppointmentChangeReason.Edit, ProposalDbAction.Update));
        }
    }

    // An appointment opened for editing: its Appointment is a working copy until Accept.
    public class OpenedAppointment : IDisposable
    {
        readonly RootCalendar calendar;
        readonly Appointment original;

        internal OpenedAppointment(RootCalendar calendar, Appointment original)
        {
            this.calendar = calendar;
            this.original = original;
            Appointment = original.Clone();
        }

        public Appointment Appointment { get; private set; }

        public void Accept()
        {
            original.CopyFrom(Appointment);
            calendar.Accepted(original);
        }

        public void Dispose() { }
    }
}
