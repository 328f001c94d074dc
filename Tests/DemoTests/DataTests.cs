/*
 * Checks the typed Apps dataset going out and coming back in three ways: through the AppService
 * client against the local AppServiceStandIn server, through an XML file passed between two demo
 * forms, and from hand-written XML. The forms' private saveToDS and loadFromDS move appointments
 * from the calendar into the dataset and back; Call invokes them by reflection.
 */
using System;
using System.IO;
using System.Drawing;
using System.Linq;
using PrivoTra.Calendars;
using PrivoTra.ComboDemo;
using PrivoTra.ComboDemo.Global;
using Xunit;
using static DemoTests.DrawingTests;
using static DemoTests.StartTests;

namespace DemoTests
{
    public class DataTests
    {
        [Fact]
        public void AppServiceStoresAndRetrievesDatasetsOnTheStandInServer()
        {
            // Port 18731 must match the Url below, and Stop in the finally block closes the
            // listener even when an assert fails.
            var server = new AppServiceStandIn.Server(18731);
            server.Start();
            try
            {
                Apps ds = new Apps();
                Apps.AppointmentRow row = ds.Appointment.NewAppointmentRow();
                row.DateBegin = new DateTime(2010, 11, 16, 9, 0, 0);
                row.DateEnd = new DateTime(2010, 11, 16, 10, 0, 0);
                row.Text = "Meeting";
                row.BusyColor = Color.Red.ToArgb();
                ds.Appointment.AddAppointmentRow(row);
                AppService service = new AppService { Url = "http://127.0.0.1:18731/AppService.asmx" };
                // Retrieve with the name Apps finds the set, because the server keeps each stored
                // set under its DataSetName.
                service.Store(ds);
                Apps back = service.Retrieve("Apps");
                Assert.Equal("Meeting", back.Appointment.Cast<Apps.AppointmentRow>().Single().Text);
                Assert.Equal(Color.Red.ToArgb(), back.Appointment.Cast<Apps.AppointmentRow>().Single().BusyColor);
                row.Text = "Lunch";
                // The Begin/End pairs make the same calls asynchronously. Store replaces the kept
                // set, so the second retrieve sees Lunch.
                service.EndStore(service.BeginStore(ds, null, null));
                Assert.Equal("Lunch", service.EndRetrieve(service.BeginRetrieve("Apps", null, null)).Appointment.Cast<Apps.AppointmentRow>().Single().Text);
            }
            finally
            {
                server.Stop();
            }
        }
    
        static void Call(object form, string method)
        {
            // Invokes a private parameterless instance method; a wrong name makes GetMethod give
            // null and Invoke throw a NullReferenceException.
            form.GetType().GetMethod(method, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(form, null);
        }

        [Fact]
        public void SavedXmlLoadsBackIntoAnEmptiedCalendar()
        {
            string file = Path.GetTempFileName();
            using (var form = new ComboDemoForm())
            {
                ComboCalendar cal = Field<ComboCalendar>(form, "comboCalendar");
                Apps ds = Field<Apps>(form, "ds");
                cal.Appointments.Add(new Appointment(new DateTime(2010, 11, 2, 8, 0, 0), new DateTime(2010, 11, 2, 9, 0, 0), false, "Early", 2) { Progress = 40, ToolTip = "First", LinkWithNext = true });
                // Puts the four demo appointments and Early into ds, which is then written to the
                // temporary file.
                Call(form, "saveToDS");
                ds.WriteXml(file);
                // New empties the calendar; reading the file back and loading it runs the first
                // form through the same load path.
                Click(form, "menuNew_Click");
                Assert.Empty(cal.Appointments);
                ds.Clear();
                ds.ReadXml(file);
                Call(form, "loadFromDS");
            }
            using (var form = new ComboDemoForm())
            {
                ComboCalendar cal = Field<ComboCalendar>(form, "comboCalendar");
                Apps ds = Field<Apps>(form, "ds");
                ds.ReadXml(file);
                Call(form, "loadFromDS");
                // A fresh form reading the file shows all five saved appointments and opens on 2
                // November, the day of Early, which comes before the demo's 16 November.
                Assert.Equal(5, cal.Appointments.Count);
                Assert.Equal(new DateTime(2010, 11, 2), cal.FirstDateTime);
                Appointment early = cal.Appointments[4], meeting = cal.Appointments[1], start = cal.Appointments[3];
                Assert.Equal(new object[] { "Early", 40, "First", true, 2 }, new object[] { early.Text, early.Progress, early.ToolTip, early.LinkWithNext, early.ResourceIndex });
                Assert.Equal(Color.RoyalBlue.ToArgb(), meeting.BusyColor.ToArgb());
                // Meeting had no back colour, so its null BackColor cell loads as an empty Color.
                Assert.True(meeting.BackColor.IsEmpty);
                Assert.True(start.AllDayEvent);
                Assert.Equal(Color.FromArgb(128, 255, 128).ToArgb(), start.BackColor.ToArgb());
            }
            File.Delete(file);
        }

        [Fact]
        public void HandWrittenFileLoadsAndAnEmptyOneKeepsTheShownDate()
        {
            using (var form = new ComboDemoForm())
            {
                ComboCalendar cal = Field<ComboCalendar>(form, "comboCalendar");
                Apps ds = Field<Apps>(form, "ds");
                // Only the dates and text are given, so every other column is null and loads with
                // its default.
                ds.ReadXml(new StringReader("<Apps><Appointment><DateBegin>2010-12-24T18:00:00</DateBegin><DateEnd>2010-12-24T22:00:00</DateEnd><Text>Dinner</Text></Appointment></Apps>"));
                Call(form, "loadFromDS");
                Assert.Equal("Dinner", cal.Appointments.Single().Text);
                Assert.Equal(new DateTime(2010, 12, 24), cal.FirstDateTime.Date);
                // After Clear, loading empties the calendar but leaves it showing 24 December.
                ds.Clear();
                Call(form, "loadFromDS");
                Assert.Empty(cal.Appointments);
                Assert.Equal(new DateTime(2010, 12, 24), cal.FirstDateTime.Date);
            }
        }
    }
}
