using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using PrivoTra;
using PrivoTra.Calendars;

namespace PrivoTra.OwnerDrawDemo
{
	public partial class MainForm : Form
	{
		DailyCalendar dailyCalendar1;

		Image garfieldImage;

		System.ComponentModel.Container components;

		public MainForm()
		{
			// Required for Windows Form Designer support
			InitializeComponent();

			// Read in the Garfield image
			// The name is resolved relative to MainForm's namespace, so the resource must be
			// embedded as PrivoTra.OwnerDrawDemo.Garfield.gif.
			Stream s = GetType().Assembly.GetManifestResourceStream(GetType(), "Garfield.gif");
			garfieldImage = Image.FromStream(s);
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		void InitializeComponent()
		{
			Appointment appointment1 = new Appointment(new DateTime(2010, 12, 1, 8, 0, 0, 0), new DateTime(2010, 12, 1, 12, 0, 0, 0), false, "Owner draw appointment", 0);
			Appointment appointment2 = new Appointment(new DateTime(2010, 12, 2, 10, 0, 0, 0), new DateTime(2010, 12, 2, 15, 0, 0, 0), false, "", 0);
			this.dailyCalendar1 = new DailyCalendar();
			this.SuspendLayout();
			// 
			// appointments
			// 
			appointment1.BackColor = Color.FromArgb(255, 128, 0);
			appointment2.BackColor = Color.FromArgb(128, 255, 128);
			// 
			// dailyCalendar1
			// 
			this.dailyCalendar1.Appointments.AddRange(new Appointment[] {
				appointment1,
				appointment2});
			this.dailyCalendar1.Dock = DockStyle.Fill;
			this.dailyCalendar1.FirstDate = new DateTime(2010, 12, 1, 0, 0, 0, 0);
			this.dailyCalendar1.Location = new Point(0, 0);
			this.dailyCalendar1.Name = "dailyCalendar1";
			this.dailyCalendar1.Size = new Size(512, 470);
			this.dailyCalendar1.TabIndex = 0;
			this.dailyCalendar1.VisibleColumns = 2;
			this.dailyCalendar1.PaintAppointment += new PaintAppointmentEventHandler(this.dailyCalendar1_PaintAppointment);
			// 
			// MainForm
			// 
			this.AutoScaleBaseSize = new Size(5, 13);
			this.ClientSize = new Size(512, 470);
			this.Controls.Add(this.dailyCalendar1);
			this.Name = "MainForm";
			this.Text = "Owner Draw Demo";
			this.ResumeLayout(false);
		}

		/// <summary>
		/// Once UserPaint is set, this handler draws every rectangle the booking occupies.
		/// </summary>
		void dailyCalendar1_PaintAppointment(object sender, PaintAppointmentEventArgs args)
		{
			// Tell the calendar we're doing the drawing from now on
			args.UserPaint = true;

			// Paint all parts of an appointment
			foreach (Rectangle rect in dailyCalendar1.GetAppointmentRectangles(args.Appointment, true))
			{
				// Titled bookings keep the standard drawing with a circle on top; untitled ones
				// get only the background, under the stretched image.
				if (args.Appointment.Text != "")
				{
					// Draw default appointment
					dailyCalendar1.DrawAppointment(args.Graphics, args.Appointment);
					// Draw a circle in the center of the appointment
					int centerX = rect.Left + rect.Width / 2;
					// For a rectangle at Left 100, Width 81, integer division gives centerX 140;
					// starting the 60-pixel box 30 before the centre keeps the circle centred.
					int centerY = rect.Top + rect.Height / 2;
					// The pen holds a GDI handle, so it is released after each circle.
					using (Pen pen = new Pen(Color.Navy, 5f))
					{
						// A 60-pixel circle centred in the rectangle; for left 20 and width 100,
						// it spans x 40 to 100.
						args.Graphics.DrawArc(pen, centerX - 30, centerY - 30, 60, 60, 0, 360);
					}
				}
				else
				{
					// Draw default background
					dailyCalendar1.DrawAppointment(args.Graphics, args.Appointment, DrawAppointmentPart.Background);

					// Draw from image a bitmap into appointment rectangle
					args.Graphics.DrawImage(garfieldImage, rect);
				}
			}
		}
	}
}
