// Stand-in for the calendar controls library (PrivoTra.Forms, PrivoTra.Core): the appointment dialog,
// the about box and the paging state of a print run.
using System;
using System.Drawing;
using System.Windows.Forms;
using PrivoTra.Calendars;

namespace PrivoTra.Forms
{
    // Edits the text, start, end and all-day flag of its Appointment; OK writes them into it.
    public class AppointmentForm : Form
    {
        readonly TextBox text = new TextBox { Left = 80, Top = 10, Width = 200 };
        readonly DateTimePicker start = new DateTimePicker { Left = 80, Top = 40, Width = 200, Format = DateTimePickerFormat.Custom, CustomFormat = Pattern };
        readonly DateTimePicker end = new DateTimePicker { Left = 80, Top = 70, Width = 200, Format = DateTimePickerFormat.Custom, CustomFormat = Pattern };
        readonly CheckBox allDay = new CheckBox { Left = 80, Top = 100, Text = "All day" };
        Appointment appointment;

        static string Pattern
        {
            get { return System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern + " " + System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern; }
        }

        public AppointmentForm(Control calendar)
        {
            Text = "Appointment";
            ClientSize = new Size(300, 170);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Button ok = new Button { Text = "OK", Left = 120, Top = 135, DialogResult = DialogResult.OK };
            Button cancel = new Button { Text = "Cancel", Left = 205, Top = 135, DialogResult = DialogResult.Cancel };
            ok.Click += (s, e) =>
            {
                appointment.Text = text.Text;
                appointment.Start = start.Value;
                appointment.End = end.Value;
                appointment.AllDayEvent = allDay.Checked;
            };
            Controls.AddRange(new Control[] { new Label { Text = "Text", Width = 65, Left = 10, Top = 13 }, text, new Label { Text = "Start", Width = 65, Left = 10, Top = 43 }, start,
                new Label { Text = "End", Width = 65, Left = 10, Top = 73 }, end, allDay, ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
        }

        public Appointment Appointment
        {
            get { return appointment; }
            set
            {
                appointment = value;
                text.Text = value.Text;
                start.Value = value.Start;
                end.Value = value.End;
                allDay.Checked = value.AllDayEvent;
            }
        }
    }

    public static class Demo
    {
        // The library's about box.
        public static void Show(bool startup)
        {
            using (Form about = new Form { Text = "About", ClientSize = new Size(300, 90), FormBorderStyle = FormBorderStyle.FixedDialog })
            {
                Button ok = new Button { Text = "OK", Left = 210, Top = 55, DialogResult = DialogResult.OK };
                about.Controls.Add(new Label { Text = "Calendar controls library (stand-in).", Left = 10, Top = 15, Width = 280 });
                about.Controls.Add(ok);
                about.AcceptButton = ok;
                about.ShowDialog();
            }
        }
    }
}

namespace PrivoTra.Core
{
    // The page being printed: Bounds is where it goes; HasMorePage(true) moves on by VisibleDays.
    public class PrintInformation
    {
        public Rectangle Bounds { get; set; }
        public int Page { get; private set; }
        internal RootCalendar Calendar;

        public bool HasMorePage(bool advance)
        {
            int next = Page + 1;
            if (advance) Page = next;
            return Calendar != null && Calendar.FirstDateTime.AddDays(next * Calendar.VisibleDays) < Calendar.MaxDate;
        }
    }
}
