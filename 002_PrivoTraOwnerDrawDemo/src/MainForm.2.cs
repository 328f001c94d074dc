using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using PrivoTra;
using PrivoTra.Calendars;

namespace PrivoTra.OwnerDrawDemo
{
	public class MainForm : System.Windows.Forms.Form
	{
		private PrivoTra.Calendars.DailyCalendar dailyCalendar1;
		private Image garfieldImage;

		private System.ComponentModel.Container components = null;

		public MainForm()
		{
			// Required for Windows Form Designer support
			InitializeComponent();

			// Read in the Garfield image
			System.IO.Stream s = this.GetType().Assembly.GetManifestResourceStream(
				this.GetType(), "Garfield.gif");
			garfieldImage = Image.FromStream(s);
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
					components.Dispose();
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			Appointment appointment1 = new Appointment(new DateTime(2004, 12, 1, 8, 0, 0, 0), new DateTime(2004, 12, 1, 12, 0, 0, 0), false, "Owner draw appointment", 0);
			Appointment appointment2 = new Appointment(new DateTime(2004, 12, 2, 10, 0, 0, 0), new DateTime(2004, 12, 2, 15, 0, 0, 0), false, "", 0);
			this.dailyCalendar1 = new PrivoTra.Calendars.DailyCalendar();
			this.SuspendLayout();
			appointment1.BackColor = Color.FromArgb(255, 128, 0);
			appointment2.BackColor = Color.FromArgb(128, 255, 128);
			this.dailyCalendar1.Appointments.AddRange(new Appointment[] {appointment1, appointment2});
			this.dailyCalendar1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.dailyCalendar1.FirstDate = new DateTime(2004, 12, 1, 0, 0, 0, 0);
			this.dailyCalendar1.Location = new System.Drawing.Point(0, 0);
			this.dailyCalendar1.Name = "dailyCalendar1";
			this.dailyCalendar1.Size = new System.Drawing.Size(512, 470);
			this.dailyCalendar1.TabIndex = 0;
			this.dailyCalendar1.VisibleColumns = 2;
			this.dailyCalendar1.PaintAppointment += new PrivoTra.Calendars.PaintAppointmentEventHandler(this.dailyCalendar1_PaintAppointment);
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(512, 470);
			this.Controls.Add(this.dailyCalendar1);
			this.Name = "MainForm";
			this.Text = "Owner Draw Demo";
			this.ResumeLayout(false);
		}

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main()
		{
			Application.Run(new MainForm());
		}

		/// <summary>
		/// Once UserPaint is set, this handler draws every rectangle the booking occupies.
		/// </summary>
		private void dailyCalendar1_PaintAppointment(object sender, PrivoTra.Calendars.PaintAppointmentEventArgs args)
		{
			// Tell the calendar we're doing the drawing from now on
			args.UserPaint = true;

			// Paint all parts of an appointment
			foreach (Rectangle appointmentRectangle in dailyCalendar1.GetAppointmentRectangles(
				args.Appointment, true))
			{
				// Titled bookings keep the standard drawing with a circle on top; untitled ones
				// get only the background, under the stretched image.
				if (args.Appointment.Text != "")
				{
					// Draw default appointment
					dailyCalendar1.DrawAppointment(args.Graphics, args.Appointment);

					// Draw a circle in the center of the appointment
					int centerX = appointmentRectangle.Left + appointmentRectangle.Width / 2;
					// For a rectangle at Left 100, Width 81, integer division gives centerX 140;
					// starting the 60-pixel box 30 before the centre keeps the circle centred.
					int centerY = appointmentRectangle.Top + appointmentRectangle.Height / 2;
					// The pen holds a GDI handle, so it is released after each circle.
					using (Pen pen = new Pen(Color.Navy, 5f))
						args.Graphics.DrawArc(pen, centerX - 30, centerY - 30, 60, 60, 0, 360);
				}
				else
				{
					// Draw default background
					dailyCalendar1.DrawAppointment(args.Graphics, args.Appointment,
						DrawAppointmentPart.Background);

					// Draw from image a bitmap into appointment rectangle
					args.Graphics.DrawImage(garfieldImage, appointmentRectangle);
				}
			}
		}
	}
}
