/*
 * Renders the demo calendars off screen and checks their pixels, appointment rectangles and print
 * previews. Draw paints a control into a bitmap, and Click runs a private form handler as a menu
 * would. Preview prints a document into page images. Click and Draw are also used by other test
 * classes through using static.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using PrivoTra.Calendars;
using Xunit;
using static DemoTests.StartTests;

namespace DemoTests
{
    public class DrawingTests
    {
        internal static Bitmap Draw(Control control)
        {
            Bitmap bitmap = new Bitmap(control.Width, control.Height);
            control.DrawToBitmap(bitmap, new Rectangle(Point.Empty, control.Size));
            return bitmap;
        }

        internal static void Click(object form, string handler)
        {
            // The handler must take (object, EventArgs), and the form itself is passed as the
            // sender.
            form.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { form, EventArgs.Empty });
        }

        [Fact]
        public void RecurringAppointmentShowsOnWeekdaysOfEverySecondWeek()
        {
            using (var form = new PrivoTra.ComboDemo.ComboDemoForm())
            {
                // Three days plus five plus five make the 13 rectangles of the recurring
                // Appointments[0].
                ComboCalendar cal = Field<ComboCalendar>(form, "comboCalendar");
                // 17-19 Nov, 29 Nov - 3 Dec and 13-17 Dec of the six weeks shown.
                Assert.Equal(13, cal.CurrentCalendar.GetAppointmentRectangles(cal.Appointments[0], true).Length);
            }
        }

        [Fact]
        public void OwnerDrawHandlerDrawsEachShownAppointmentOnce()
        {
            using (var form = new PrivoTra.OwnerDrawDemo.MainForm())
            {
                DailyCalendar cal = Field<DailyCalendar>(form, "dailyCalendar1");
                int calls = 0;
                // Subscribed before Draw, so only the paints made by DrawToBitmap are counted:
                // two, one for each of the form's two appointments.
                cal.PaintAppointment += (s, e) => calls++;
                // Single requires the first appointment to lie in one rectangle, and the pixel
                // probes below are offsets from that rectangle.
                Rectangle titled = cal.GetAppointmentRectangles(cal.Appointments[0], true).Single();
                using (Bitmap bitmap = Draw(cal))
                {
                    Assert.Equal(2, calls);
                    // The navy circle's ring crosses the middle row 30 pixels right of the centre.
                    Assert.Equal(Color.Navy.ToArgb(), bitmap.GetPixel(titled.Left + titled.Width / 2 + 30, titled.Top + titled.Height / 2).ToArgb());
                    // Ten pixels in from the rectangle's lower left corner, the pixel must be
                    // exactly (255, 128, 0).
                    Assert.Equal(Color.FromArgb(255, 128, 0).ToArgb(), bitmap.GetPixel(titled.Left + 10, titled.Bottom - 10).ToArgb());
                }
            }
        }

        [Fact]
        public void GanttBarShowsItsProgressShare()
        {
            using (var form = new PrivoTra.GanttDemo.GanttDemoForm())
            {
                ResourceScheduler rs = Field<ResourceScheduler>(form, "rs");
                // "Testing" is 20 % done; the first bar of the chain is scrolled into view.
                rs.Appointments[8].EnsureVisible();
                Rectangle bar = rs.GetAppointmentRectangles(rs.Appointments[8], false)[0];
                using (Bitmap bitmap = Draw(rs))
                {
                    // Two pixels above the bottom edge, a tenth of the width lies inside the 20 %
                    // done and must be dark green, while half the width lies past it and must be
                    // lime green.
                    Assert.Equal(Color.DarkGreen.ToArgb(), bitmap.GetPixel(bar.Left + bar.Width / 10, bar.Bottom - 2).ToArgb());
                    Assert.Equal(Color.LimeGreen.ToArgb(), bitmap.GetPixel(bar.Left + bar.Width / 2, bar.Bottom - 2).ToArgb());
                }
            }
        }

        internal static PreviewPageInfo[] Preview(PrintDocument document)
        {
            // The preview controller renders each page to an image instead of sending it to a
            // printer. Print runs the document's page events, and GetPreviewPageInfo then gives
            // one entry per page.
            PreviewPrintController controller = new PreviewPrintController();
            document.PrintController = controller;
            document.Print();
            return controller.GetPreviewPageInfo();
        }

        [Fact]
        public void ComboPrintPreviewPagesThreeSpansAndRestoresMaxDate()
        {
            using (var form = new PrivoTra.ComboDemo.ComboDemoForm())
            {
                ComboCalendar cal = Field<ComboCalendar>(form, "comboCalendar");
                PrintDocument document = Field<PrintDocument>(form, "printDocument");
                Assert.Equal(3, Preview(document).Length);
                // After printing, MaxDate is back at RootCalendar.MaxDateTime. Capping it at 1
                // January 2011 cuts the three pages to two.
                Assert.Equal(RootCalendar.MaxDateTime, cal.MaxDate);
                cal.MaxDate = new DateTime(2011, 1, 1);
                Assert.Equal(2, Preview(document).Length);
            }
        }

        static bool HasColor(Image page, Color color)
        {
            // Samples every second pixel in both directions, a quarter of them, so a patch of the
            // colour narrower than two pixels can be missed; the match is exact on ARGB.
            using (Bitmap bitmap = new Bitmap(page))
                for (int y = 0; y < bitmap.Height; y += 2)
                    for (int x = 0; x < bitmap.Width; x += 2)
                        if (bitmap.GetPixel(x, y).ToArgb() == color.ToArgb()) return true;
            return false;
        }

        [Fact]
        public void SimplePrintModeLeavesOutTheBackgrounds()
        {
            using (var form = new PrivoTra.ComboDemo.ComboDemoForm())
            {
                PrintDocument document = Field<PrintDocument>(form, "printDocument");
                // The green of "Project start" is on the first page only while backgrounds are drawn.
                Color green = Color.FromArgb(128, 255, 128);
                Assert.True(HasColor(Preview(document)[0].Image, green));
                Click(form, "menuSimplePrintMode_Click");
                Assert.False(HasColor(Preview(document)[0].Image, green));
            }
        }
    }
}
