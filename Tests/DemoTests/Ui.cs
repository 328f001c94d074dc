/*
 * Raise calls a control's protected On handler by reflection, so mouse, drag and key actions run
 * without real input. OnDialog catches a modal dialog through Application.Idle while the code that
 * opened it is still waiting inside it.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using PrivoTra.Calendars;

namespace DemoTests
{
    // Mouse, keys and dialogs as a person would use them, through the controls' own handlers.
    static class Ui
    {
        internal static void Raise(Control control, string method, EventArgs e)
        {
            // Looked up on Control, so the name must be one of Control's protected one-argument
            // methods, such as OnMouseDown or OnKeyDown.
            typeof(Control).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { e });
        }

        internal static void Mouse(Control control, string what, Point p, MouseButtons button = MouseButtons.Left)
        {
            Raise(control, "OnMouse" + what, new MouseEventArgs(button, 1, p.X, p.Y, 0));
        }

        internal static void Drag(Control control, Point from, Point to)
        {
            Mouse(control, "Down", from);
            // Only one Move is sent, so the control sees the end point but none of the positions
            // between.
            Mouse(control, "Move", to);
            Mouse(control, "Up", to);
        }

        internal static Point Middle(RootCalendar calendar, Appointment appointment)
        {
            // Uses the first rectangle only, and throws if the appointment has no rectangle at
            // all.
            Rectangle r = calendar.GetAppointmentRectangles(appointment, true)[0];
            return new Point(r.Left + r.Width / 2, r.Top + r.Height / 2);
        }

        // Types into the in-place text box and presses Enter.
        internal static void TypeAndEnter(Control calendar, string text)
        {
            TextBox box = calendar.Controls.OfType<TextBox>().Single();
            box.Text = text;
            Raise(box, "OnKeyDown", new KeyEventArgs(Keys.Enter));
        }

        // Runs open; when a modal dialog shows, act works it and closes it. Says whether one showed.
        internal static bool OnDialog<T>(Action<T> act, Action open) where T : Form
        {
            bool shown = false;
            EventHandler idle = null;
            idle = (s, e) =>
            {
                // ShowDialog runs its own message loop, which raises Idle. The handler removes
                // itself before act so the dialog is handled once, and the finally removes it if
                // no dialog showed.
                T dialog = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Modal && f.Visible);
                if (dialog == null) return;
                Application.Idle -= idle;
                shown = true;
                act(dialog);
            };
            Application.Idle += idle;
            try { open(); } finally { Application.Idle -= idle; }
            return shown;
        }

        internal static void Press(Form dialog, DialogResult result)
        {
            // First throws when no direct child button of the dialog has that result.
            dialog.Controls.OfType<Button>().First(b => b.DialogResult == result).PerformClick();
        }
    }
}
