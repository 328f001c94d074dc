/*
 * Runs a calendar demo window whose menu handlers toggle the side panel, load and save
 * appointments through the typed dataset ds, open and delete appointments, print through a preview
 * dialog and switch the UI language. loadFromDS and saveToDS copy each field between ds rows and
 * comboCalendar.Appointments, so XML is read and written only through the dataset. A print job
 * runs BeginPrint, then PrintPage once per page, then EndPrint. printInfo and saveMaxDate are
 * shared across these three handlers and are set in BeginPrint.
 */
using PrivoTra.Calendars;
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using PrivoTra.Forms;
using PrivoTra.Core;

namespace PrivoTra.ComboDemo
{
    public partial class ComboDemoForm : Form
    {
        /// <summary>
        /// Paging state for one print job. It is recreated in BeginPrint so each job starts from
        /// its first page, and PrintPage passes it to Print and asks it whether more pages remain.
        /// </summary>
        PrintInformation printInfo;
        // Save the max date value in the printing time.
        DateTime saveMaxDate;

        public ComboDemoForm()
        {
            InitializeComponent();
        }

        private void menuNavigator_Click(object sender, EventArgs e)
        {
            // Panel2 is shown before Visible is read, because a control inside a hidden panel
            // reports Visible as false and the toggle would then misread its own state.
            splitContainer1.Panel2Collapsed = false;
            navigatorCalendar.Visible = !navigatorCalendar.Visible;
            menuNavigator.Checked = navigatorCalendar.Visible;
            checkPanelVisibility();
        }

        private void menuProperties_Click(object sender, EventArgs e)
        {
            splitContainer1.Panel2Collapsed = false;
            propertyGrid.Visible = !propertyGrid.Visible;
            menuProperties.Checked = propertyGrid.Visible;
            checkPanelVisibility();
        }

        /// <summary>
        /// Collapses the right panel only when both the grid and the navigator are hidden. For
        /// example, hiding the navigator while the grid is still shown keeps the panel open.
        /// </summary>
        private void checkPanelVisibility()
        {
            Boolean newVisible = (propertyGrid.Visible || navigatorCalendar.Visible);
            splitContainer1.Panel2Collapsed = !newVisible;
        }

        private void menuAbout_Click(object sender, EventArgs e)
        {
            // Show demo info.
            Demo.Show(false);
        }

        private void loadFromDS()
        {
            // DateTime.MaxValue is a sentinel. It survives only when ds has no rows, and then
            // FirstDateTime is left unchanged.
            DateTime firstDateTime = DateTime.MaxValue;
            // Clear all appointments.
            comboCalendar.Appointments.Clear();
            Appointment appointment;
            // Read the new appointments from a dataset.
            foreach (Apps.AppointmentRow row in this.ds.Appointment)
            {
                appointment = new Appointment();               
                appointment.Start = row.DateBegin;
                appointment.End = row.DateEnd;
                appointment.Text = row.Text;
                // Only the two color columns are null-checked. A null color leaves the
                // appointment's default color, which matches saveToDS skipping empty colors.
                if (!row.IsBusyColorNull())
                {
                    appointment.BusyColor = Color.FromArgb(row.BusyColor);
                }
                if (!row.IsBackColorNull())
                {
                    appointment.BackColor = Color.FromArgb(row.BackColor);
                }
                appointment.AllDayEvent = row.AllDay;
                appointment.ResourceIndex = row.ResourceIndex;
                appointment.LinkWithNext = row.LinkWithNext;
                appointment.ToolTip = row.ToolTip;
                appointment.Progress = row.Progress;
                // Keeps the earliest start. With rows starting on Nov 17 and Nov 15, the view
                // scrolls to Nov 15.
                if (appointment.Start < firstDateTime)
                {
                    firstDateTime = appointment.Start;
                }
                comboCalendar.Appointments.Add(appointment);
            }
            // Show the first appointment.
            if (firstDateTime != DateTime.MaxValue)
            {
                comboCalendar.FirstDateTime = firstDateTime;
            }
        }

        // Save the calendar's appointments to the dataset.
        private void saveToDS()
        {
            // Emptying ds first means the written file holds only the calendar's current
            // appointments and no rows left over from an earlier load.
            ds.Clear();
            Apps.AppointmentRow row;
            // Write all appouintments to ds.
            foreach (Appointment app in comboCalendar.Appointments)
            {
                row = ds.Appointment.NewAppointmentRow();
                row.Text = app.Text;
                row.DateBegin = app.Start;
                row.DateEnd = app.End;
                row.AllDay = app.AllDayEvent;
                row.LinkWithNext = app.LinkWithNext;
                row.ToolTip = app.ToolTip;
                // Color.Empty is not written, so the column stays null and loads back as an unset
                // color rather than as the ARGB value 0.
                if (app.BusyColor != Color.Empty)
                {
                    row.BusyColor = app.BusyColor.ToArgb();
                }
                if (app.BackColor != Color.Empty)
                {
                    row.BackColor = app.BackColor.ToArgb();
                }
                row.Progress = app.Progress;
                row.ResourceIndex = app.ResourceIndex;
                ds.Appointment.AddAppointmentRow(row);
            }
        }

        // Open the dialog to load the file.
        private void menuLoad_Click(object sender, System.EventArgs e)
        {
            if (openFileDialog1.ShowDialog(this) != DialogResult.OK)
            {
                return;
            }
            // Clears ds before ReadXml so the file's rows replace the previous content instead of
            // adding to it.
            ds.Clear();
            ds.ReadXml(openFileDialog1.FileName);
            loadFromDS();
        }

        // Open the dialog to save the file.
        private void menuSave_Click(object sender, System.EventArgs e)
        {
            if (saveFileDialog1.ShowDialog(this) != DialogResult.OK)
            {
                return;
            }
            saveToDS();
            ds.WriteXml(saveFileDialog1.FileName);
        }

        // Clear the calendar.
        private void menuNew_Click(object sender, EventArgs e)
        {
            comboCalendar.Appointments.Clear();
            // New also empties the resource list, not just the appointments.
            comboCalendar.Resources.Clear();
        }

        private void menuExit_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void menuDelete_Click(object sender, EventArgs e)
        {
            // Validate commits the focused control's pending edit first, and nothing is deleted
            // when validation fails.
            if (!Validate())
            {
                return;
            }
            comboCalendar.CurrentCalendar.Delete();
        }

        private void openForm(OpenedAppointment oa)
        {
            // A null result means no appointment could be opened, so nothing is shown. Changes are
            // kept only by calling Accept after the dialog returns OK. The caller's using
            // statement disposes oa afterwards.
            if (oa == null || !Validate())
            {              
                return;
            }
            using (AppointmentForm form = new AppointmentForm(comboCalendar))
            {
                form.Appointment = oa.Appointment;
                if (form.ShowDialog(this) == DialogResult.OK)
                {
                    oa.Accept();
                }
            }
        }

        private void menuEdit_Click(object sender, EventArgs e)
        {
            // Same path as cal_Default, so the menu command and the calendar's default action open
            // the appointment identically.
            using (OpenedAppointment oa = comboCalendar.CurrentCalendar.OpenAppointment())
            {
                openForm(oa);
            }
        }

        // Open the appointment in a modal dialog.
        private void cal_Default(object sender, EventArgs e)
        {
            using (OpenedAppointment oa = comboCalendar.CurrentCalendar.OpenAppointment())
            {
                openForm(oa);
            }
        }

        private void menuSimplePrintMode_Click(object sender, EventArgs e)
        {
            menuSimplePrintMode.Checked = !menuSimplePrintMode.Checked;
            // PrintPage reads this mode to pick its heading lines, and the calendar's own printing
            // uses it too.
            comboCalendar.PrintingMode = menuSimplePrintMode.Checked ? PrivoTra.Calendars.PrintingMode.NoBackgrounds : PrivoTra.Calendars.PrintingMode.Standard;
        }

        private void menuPrint_Click(object sender, EventArgs e)
        {
            printPreviewDialog.ShowDialog();
        }

        private void printDocument_BeginPrint(object sender, PrintEventArgs e)
        {
            printInfo = new PrintInformation();
            // Let's print last three weeks.
            saveMaxDate = comboCalendar.MaxDate;
            // When no upper limit was set, printing is capped at three times VisibleDays from
            // FirstDateTime. For example, 7 visible days from Nov 16 gives a limit of Nov 16 plus
            // 21 days, which is Dec 7. A limit the user already set is kept as it is.
            if (saveMaxDate == RootCalendar.MaxDateTime)
            {
                comboCalendar.MaxDate = comboCalendar.FirstDateTime.Date.AddDays(comboCalendar.VisibleDays * 3);
            }
        }

        private void printDocument_EndPrint(object sender, PrintEventArgs e)
        {
            // Restores the saved limit so the cap applies only while printing.
            comboCalendar.MaxDate = saveMaxDate;
        }

        private void printDocument_PrintPage(object sender, PrintPageEventArgs e)
        {
            using (Font f = new Font("Times New Roman", 24))
            {
                // Draw common text.
                e.Graphics.DrawString("Go! Calendar print demo.", f, System.Drawing.SystemBrushes.WindowText, e.PageBounds.X + 98, 100);
                if (comboCalendar.PrintingMode == PrivoTra.Calendars.PrintingMode.NoBackgrounds)
                {
                    // Draw text for the simple mode.
                    e.Graphics.DrawString("A simplified view.", f, System.Drawing.SystemBrushes.WindowText, e.PageBounds.X + 98, 160);
                    e.Graphics.DrawString("PrintingMode.NoBackgrounds", f, System.Drawing.SystemBrushes.WindowText, e.PageBounds.X + 98, 200);
                }
                else
                {
                    // Draw text for the standard mode.
                    e.Graphics.DrawString("What You See Is What You Get", f, System.Drawing.SystemBrushes.WindowText, e.PageBounds.X + 98, 160);
                    e.Graphics.DrawString("PrintingMode.Standard", f, System.Drawing.SystemBrushes.WindowText, e.PageBounds.X + 98, 200);
                }
            }
            // Draw frame around calendar.
            e.Graphics.DrawRectangle(System.Drawing.SystemPens.ControlText, e.PageBounds.X + 98, 298, e.PageBounds.Width - 196, 604);
            // The calendar area is inset 100 px from each side, starts at y 300 and is 600 px
            // tall. The frame drawn just before it sits 2 px outside that area on every side: 98,
            // 298, width minus 196, 604.
            printInfo.Bounds = new System.Drawing.Rectangle(e.PageBounds.X + 100, 300, e.PageBounds.Width - 200, 600);
            // Draw the calendar.
            comboCalendar.CurrentCalendar.Print(e.Graphics, printInfo);
            // Let's print all pages.
            e.HasMorePages = printInfo.HasMorePage(true);
        }

        private void menuLang_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem menuItem = (ToolStripMenuItem)sender;
            String tag = (String)menuItem.Tag;
            // CreateSpecificCulture turns a neutral tag such as "de" into a specific culture,
            // which CurrentCulture needs for formatting. Menu and window texts are set only in
            // InitializeComponent, so the form is closed with Program.restart set instead of being
            // relabelled in place.
            System.Threading.Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.CreateSpecificCulture(tag);
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Threading.Thread.CurrentThread.CurrentUICulture;
            Program.restart = true;
            Close();
        }
    }
}
