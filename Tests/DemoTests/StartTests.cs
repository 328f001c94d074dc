/*
 * Checks the three demo forms just after construction, without showing them. Also provides Field,
 * which the other test classes use to read private instance fields by name.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using PrivoTra.Calendars;
using Xunit;

namespace DemoTests
{
    public class StartTests
    {
        internal static T Field<T>(object o, string name)
        {
            // Finds only fields declared on the object's runtime type. A wrong name gives null and
            // then a NullReferenceException; a wrong T gives an InvalidCastException.
            return (T)o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(o);
        }

        [Fact]
        public void ComboDemoOpensOnNovember2010InMonthlyView()
        {
            using (var form = new PrivoTra.ComboDemo.ComboDemoForm())
            {
                ComboCalendar cal = Field<ComboCalendar>(form, "comboCalendar");
                Assert.Equal(4, cal.Appointments.Count);
                Assert.Equal(CalendarView.Monthly, cal.CurrentView);
                Assert.Equal(new DateTime(2010, 11, 16), cal.FirstDateTime);
                // The property grid edits the calendar itself, and the navigator starts on the
                // same 16 November.
                Assert.Same(cal, Field<PropertyGrid>(form, "propertyGrid").SelectedObject);
                Assert.Equal(new DateTime(2010, 11, 16), Field<MonthCalendar>(form, "navigatorCalendar").SelectionStart);
            }
        }

        [Fact]
        public void OwnerDrawDemoShowsTwoDayColumnsWithItsPicture()
        {
            using (var form = new PrivoTra.OwnerDrawDemo.MainForm())
            {
                DailyCalendar cal = Field<DailyCalendar>(form, "dailyCalendar1");
                Assert.Equal(2, cal.VisibleColumns);
                Assert.Equal(2, cal.Appointments.Count);
                Assert.NotNull(Field<Image>(form, "garfieldImage"));
            }
        }

        [Fact]
        public void GanttDemoStretchesTheDatabaseHeaderBar()
        {
            using (var form = new PrivoTra.GanttDemo.GanttDemoForm())
            {
                ResourceScheduler rs = Field<ResourceScheduler>(form, "rs");
                Assert.Equal(13, rs.Resources.Count);
                // Four images, matching the 0 to 3 range of the image index in NewItemForm.
                Assert.Equal(4, rs.ImageList.Images.Count);
                Assert.Equal(new DateTime(2010, 6, 24), rs.Appointments[10].Start);
                // The database header bar, Appointments[10], spans 24 June to 18 July once the
                // form is built.
                Assert.Equal(new DateTime(2010, 7, 18), rs.Appointments[10].End);
            }
        }
    }
}
