/*
 * Drives a shown combo demo form through its private calendar, menu handlers, dialogs and context
 * menus, using synthetic mouse events and reflection. Appointments[1] is the entry the delete
 * check finds as "Meeting", and several checks click it.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using PrivoTra.Calendars;
using PrivoTra.Forms;
using Xunit;
using static DemoTests.DrawingTests;
using static DemoTests.StartTests;
using static DemoTests.Ui;

namespace DemoTests
{
    public class ComboTests : IDisposable
    {
        readonly PrivoTra.ComboDemo.ComboDemoForm form = new PrivoTra.ComboDemo.ComboDemoForm();
        readonly ComboCalendar cal;

        /// <summary>
        /// xUnit builds a new instance for each test, and so a new form, then calls Dispose after
        /// it.
        /// </summary>
        public ComboTests()
        {
            form.Show();
            cal = Field<ComboCalendar>(form, "comboCalendar");
        }

        public void Dispose() { form.Dispose(); }

        void SelectMeeting()
        {
            // A mouse-down at the centre of the first rectangle of Appointments[1] selects it, and
            // the Edit and Delete handlers then act on that selection.
            Mouse(cal.CurrentCalendar, "Down", Middle(cal.CurrentCalendar, cal.Appointments[1]));
        }

        [Fact]
        public void OpenAppointmentAppliesOnOkOnly()
        {
            SelectMeeting();
            // OnDialog runs the Edit handler and, once the modal AppointmentForm shows, sets its
            // only text box and presses OK; Single throws unless the form has exactly one TextBox.
            Assert.True(OnDialog<AppointmentForm>(f => { f.Controls.OfType<TextBox>().Single().Text = "Board meeting"; Press(f, DialogResult.OK); }, () => Click(form, "menuEdit_Click")));
            Assert.Equal("Board meeting", cal.Appointments[1].Text);
            // A double-click opens it too; Cancel leaves it as it was.
            Assert.True(OnDialog<AppointmentForm>(f => { f.Controls.OfType<TextBox>().Single().Text = "Lunch"; Press(f, DialogResult.Cancel); }, () => Raise(cal.CurrentCalendar, "OnDoubleClick", EventArgs.Empty)));
            Assert.Equal("Board meeting", cal.Appointments[1].Text);
            // A click on an empty day selects no appointment: nothing opens.
            Mouse(cal.CurrentCalendar, "Down", new System.Drawing.Point(10, 200));
            // OnDialog gives false when no modal AppointmentForm showed; the Close action runs
            // only if one does.
            Assert.False(OnDialog<AppointmentForm>(f => f.Close(), () => Click(form, "menuEdit_Click")));
        }

        [Fact]
        public void DeleteRemovesTheSelectedAppointment()
        {
            SelectMeeting();
            Click(form, "menuDelete_Click");
            // The demo opens with four appointments, so one deletion leaves three.
            Assert.Equal(3, cal.Appointments.Count);
            Assert.DoesNotContain(cal.Appointments, a => a.Text == "Meeting");
        }

        [Fact]
        public void NavigatorDrivesAndFollowsTheShownDates()
        {
            MonthCalendar navigator = Field<MonthCalendar>(form, "navigatorCalendar");
            // In the daily view, a navigator range of 6 to 8 December, inclusive, shows as three
            // visible days starting on the 6th.
            cal.CurrentView = CalendarView.Daily;
            navigator.SelectionRange = new SelectionRange(new DateTime(2010, 12, 6), new DateTime(2010, 12, 8));
            Assert.Equal(new DateTime(2010, 12, 6), cal.FirstDateTime);
            Assert.Equal(3, cal.VisibleDays);
            cal.FirstDateTime = new DateTime(2010, 11, 1);
            Assert.Equal(new DateTime(2010, 11, 1), navigator.SelectionStart);
        }

        [Fact]
        public void PanelClosesWhenNavigatorAndPropertiesAreHidden()
        {
            SplitContainer split = Field<SplitContainer>(form, "splitContainer1");
            // With both panes shown, hiding the navigator keeps the panel open for the property
            // grid. Hiding the properties as well collapses it, and showing the navigator again
            // reopens it.
            Click(form, "menuNavigator_Click");
            Assert.False(split.Panel2Collapsed);
            Click(form, "menuProperties_Click");
            Assert.True(split.Panel2Collapsed);
            Click(form, "menuNavigator_Click");
            Assert.False(split.Panel2Collapsed);
            Assert.True(Field<MonthCalendar>(form, "navigatorCalendar").Visible);
        }

        [Fact]
        public void LanguageRebuildsTheFormInItsCulture()
        {
            CultureInfo culture = Thread.CurrentThread.CurrentCulture, uiCulture = Thread.CurrentThread.CurrentUICulture;
            // Program.restart is a public static field read by reflection; it is cleared first so
            // the assert proves that menuLang_Click sets it.
            var restart = typeof(PrivoTra.ComboDemo.ComboDemoForm).Assembly.GetType("PrivoTra.ComboDemo.Program").GetField("restart", System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static);
            try
            {
                restart.SetValue(null, false);
                // Invoked directly rather than through Click, because Click passes the form as
                // sender and this handler needs the German menu item as its sender.
                form.GetType().GetMethod("menuLang_Click", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(form, new object[] { Field<ToolStripMenuItem>(form, "menuLangDE"), EventArgs.Empty });
                Assert.True((bool)restart.GetValue(null));
                Assert.False(form.Visible);
                Assert.Equal("de-DE", CultureInfo.CurrentCulture.Name);
            }
            finally
            {
                // The culture belongs to the thread, so it is put back whatever the asserts did,
                // keeping later code on this thread out of de-DE.
                Thread.CurrentThread.CurrentCulture = culture;
                Thread.CurrentThread.CurrentUICulture = uiCulture;
                restart.SetValue(null, true);
            }
        }

        [Fact]
        public void AboutShowsTheLibrarysAboutBox()
        {
            Assert.True(OnDialog<Form>(f => Press(f, DialogResult.OK), () => Click(form, "menuAbout_Click")));
        }

        [Fact]
        public void RightClickOpensTheMenuForWhatIsUnderIt()
        {
            // The right button opens the appointment menu over Appointments[1] and the date-time
            // menu over the empty spot at (10, 200).
            Mouse(cal.CurrentCalendar, "Down", Middle(cal.CurrentCalendar, cal.Appointments[1]), MouseButtons.Right);
            Assert.True(Field<ContextMenuStrip>(form, "appointmentMenuStrip").Visible);
            Mouse(cal.CurrentCalendar, "Down", new System.Drawing.Point(10, 200), MouseButtons.Right);
            Assert.True(Field<ContextMenuStrip>(form, "dateTimeMenuStrip").Visible);
        }
    }
}
