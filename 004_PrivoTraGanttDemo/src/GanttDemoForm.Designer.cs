using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Drawing;
using PrivoTra.Calendars;

namespace PrivoTra.GanttDemo
{
  /// <summary>
  /// Demo gantt form.
  /// </summary>
  public partial class GanttDemoForm : System.Windows.Forms.Form
  {
    private PrivoTra.Calendars.ResourceScheduler rs;
    private PrivoTra.Calendars.ResourceColumn columnTitle;
    private PrivoTra.Calendars.ResourceColumn columnID;
    private System.Windows.Forms.ImageList imageList1;
    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.ToolStripContainer toolStripContainer1;
    private System.Windows.Forms.ToolStrip toolStrip1;
    private System.Windows.Forms.ToolStripButton toolCheckSplitMode;
    private System.Windows.Forms.ToolStripButton toolIncreaseMode;
    private System.Windows.Forms.ToolStripButton toolAddNewItem;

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

    private void InitializeComponent()
    {
      this.components = new System.ComponentModel.Container();
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(GanttDemoForm));
      PrivoTra.Calendars.Appointment appointment1 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 13, 0, 0, 0, 0), new DateTime(2010, 7, 6, 0, 0, 0, 0), false, 0);
      PrivoTra.Calendars.Appointment appointment2 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 13, 0, 0, 0, 0), new DateTime(2010, 6, 16, 0, 0, 0, 0), false, 1);
      PrivoTra.Calendars.Appointment appointment3 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 16, 0, 0, 0, 0), new DateTime(2010, 6, 17, 0, 0, 0, 0), false, 2);
      PrivoTra.Calendars.Appointment appointment4 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 17, 0, 0, 0, 0), new DateTime(2010, 6, 19, 0, 0, 0, 0), false, 3);
      PrivoTra.Calendars.Appointment appointment5 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 19, 0, 0, 0, 0), new DateTime(2010, 6, 20, 0, 0, 0, 0), false, 4);
      PrivoTra.Calendars.Appointment appointment6 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 20, 0, 0, 0, 0), new DateTime(2010, 6, 22, 0, 0, 0, 0), false, 3);
      PrivoTra.Calendars.Appointment appointment7 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 22, 0, 0, 0, 0), new DateTime(2010, 6, 26, 0, 0, 0, 0), false, 5);
      PrivoTra.Calendars.Appointment appointment8 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 26, 0, 0, 0, 0), new DateTime(2010, 6, 29, 0, 0, 0, 0), false, 6);
      PrivoTra.Calendars.Appointment appointment9 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 29, 0, 0, 0, 0), new DateTime(2010, 7, 4, 0, 0, 0, 0), false, 7);
      PrivoTra.Calendars.Appointment appointment10 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 7, 4, 0, 0, 0, 0), new DateTime(2010, 7, 6, 0, 0, 0, 0), false, 8);
      PrivoTra.Calendars.Appointment appointment11 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 24, 0, 0, 0, 0), new DateTime(2010, 7, 13, 0, 0, 0, 0), false, 9);
      PrivoTra.Calendars.Appointment appointment12 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 24, 0, 0, 0, 0), new DateTime(2010, 6, 30, 0, 0, 0, 0), false, 10);
      PrivoTra.Calendars.Appointment appointment13 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 6, 27, 0, 0, 0, 0), new DateTime(2010, 7, 2, 0, 0, 0, 0), false, 11);
      PrivoTra.Calendars.Appointment appointment14 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 7, 4, 0, 0, 0, 0), new DateTime(2010, 7, 9, 0, 0, 0, 0), false, 11);
      PrivoTra.Calendars.Appointment appointment15 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 7, 10, 0, 0, 0, 0), new DateTime(2010, 7, 12, 0, 0, 0, 0), false, 12);
      PrivoTra.Calendars.Appointment appointment16 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 7, 4, 0, 0, 0, 0), new DateTime(2010, 7, 7, 0, 0, 0, 0), false, 10);
      PrivoTra.Calendars.Appointment appointment17 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 7, 14, 0, 0, 0, 0), new DateTime(2010, 7, 16, 0, 0, 0, 0), false, 10);
      PrivoTra.Calendars.Appointment appointment18 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 7, 14, 0, 0, 0, 0), new DateTime(2010, 7, 17, 0, 0, 0, 0), false, 11);
      PrivoTra.Calendars.Appointment appointment19 = new PrivoTra.Calendars.Appointment(new DateTime(2010, 7, 14, 0, 0, 0, 0), new DateTime(2010, 7, 18, 0, 0, 0, 0), false, 12);
      PrivoTra.Calendars.Resource resource1 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource2 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource3 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource4 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource5 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource6 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource7 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource8 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource9 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource10 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource11 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource12 = new PrivoTra.Calendars.Resource();
      PrivoTra.Calendars.Resource resource13 = new PrivoTra.Calendars.Resource();
      this.rs = new PrivoTra.Calendars.ResourceScheduler();
      this.imageList1 = new System.Windows.Forms.ImageList(this.components);
      this.columnTitle = new PrivoTra.Calendars.ResourceColumn();
      this.columnID = new PrivoTra.Calendars.ResourceColumn();
      this.toolStripContainer1 = new System.Windows.Forms.ToolStripContainer();
      this.toolStrip1 = new System.Windows.Forms.ToolStrip();
      this.toolCheckSplitMode = new System.Windows.Forms.ToolStripButton();
      this.toolIncreaseMode = new System.Windows.Forms.ToolStripButton();
      this.toolAddNewItem = new System.Windows.Forms.ToolStripButton();
      this.toolStripContainer1.ContentPanel.SuspendLayout();
      this.toolStripContainer1.TopToolStripPanel.SuspendLayout();
      this.toolStripContainer1.SuspendLayout();
      this.toolStrip1.SuspendLayout();
      this.SuspendLayout();
      // 
      // rs
      // 
      this.rs.AppointmentBoxStyle = PrivoTra.Calendars.AppointmentBoxStyle.Microsoft;
      appointment1.BackColor = System.Drawing.Color.Black;
      appointment1.BeginTerminator = PrivoTra.Calendars.AppTerminator.Left;
      appointment1.BusyColor = System.Drawing.Color.Blue;
      appointment1.EndTerminator = PrivoTra.Calendars.AppTerminator.Left;
      appointment1.Progress = 75;
      appointment1.ProgressColor = System.Drawing.Color.Silver;
      appointment2.BackColor = System.Drawing.Color.LimeGreen;
      appointment2.BeginTerminator = PrivoTra.Calendars.AppTerminator.Both;
      appointment2.LinkWithNext = true;
      appointment2.Progress = 100;
      appointment2.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment3.BackColor = System.Drawing.Color.LimeGreen;
      appointment3.LinkWithNext = true;
      appointment3.Progress = 100;
      appointment3.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment4.BackColor = System.Drawing.Color.LimeGreen;
      appointment4.LinkWithNext = true;
      appointment4.Progress = 100;
      appointment4.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment5.BackColor = System.Drawing.Color.LimeGreen;
      appointment5.LinkWithNext = true;
      appointment5.Progress = 100;
      appointment5.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment6.BackColor = System.Drawing.Color.LimeGreen;
      appointment6.LinkWithNext = true;
      appointment6.Progress = 100;
      appointment6.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment7.BackColor = System.Drawing.Color.LimeGreen;
      appointment7.LinkWithNext = true;
      appointment7.Progress = 100;
      appointment7.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment8.BackColor = System.Drawing.Color.LimeGreen;
      appointment8.LinkWithNext = true;
      appointment8.Progress = 100;
      appointment8.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment9.BackColor = System.Drawing.Color.LimeGreen;
      appointment9.LinkWithNext = true;
      appointment9.Progress = 20;
      appointment9.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment10.BackColor = System.Drawing.Color.LimeGreen;
      appointment10.EndTerminator = PrivoTra.Calendars.AppTerminator.Both;
      appointment10.ProgressColor = System.Drawing.Color.DarkGreen;
      appointment11.BackColor = System.Drawing.Color.Maroon;
      appointment11.BeginTerminator = PrivoTra.Calendars.AppTerminator.Right;
      appointment11.BusyColor = System.Drawing.Color.Red;
      appointment11.EndTerminator = PrivoTra.Calendars.AppTerminator.Right;
      appointment11.Progress = 50;
      appointment12.BackColor = System.Drawing.Color.IndianRed;
      appointment12.BeginTerminator = PrivoTra.Calendars.AppTerminator.Arrow;
      appointment12.LinkWithNext = true;
      appointment12.Progress = 100;
      appointment12.ProgressColor = System.Drawing.Color.Maroon;
      appointment12.Text = "Jim";
      appointment13.BackColor = System.Drawing.Color.IndianRed;
      appointment13.LinkWithNext = true;
      appointment13.Progress = 100;
      appointment13.ProgressColor = System.Drawing.Color.Maroon;
      appointment14.BackColor = System.Drawing.Color.IndianRed;
      appointment14.LinkWithNext = true;
      appointment14.Progress = 36;
      appointment14.ProgressColor = System.Drawing.Color.Maroon;
      appointment14.Text = "Peter";
      appointment15.BackColor = System.Drawing.Color.IndianRed;
      appointment15.EndTerminator = PrivoTra.Calendars.AppTerminator.Arrow;
      appointment15.ProgressColor = System.Drawing.Color.Empty;
      appointment15.Text = "Sonya";
      appointment16.BackColor = System.Drawing.Color.IndianRed;
      appointment16.ProgressColor = System.Drawing.Color.Maroon;
      appointment17.BackColor = System.Drawing.Color.IndianRed;
      appointment18.BackColor = System.Drawing.Color.IndianRed;
      appointment19.BackColor = System.Drawing.Color.IndianRed;
      this.rs.Appointments.Add(appointment1);
      this.rs.Appointments.Add(appointment2);
      this.rs.Appointments.Add(appointment3);
      this.rs.Appointments.Add(appointment4);
      this.rs.Appointments.Add(appointment5);
      this.rs.Appointments.Add(appointment6);
      this.rs.Appointments.Add(appointment7);
      this.rs.Appointments.Add(appointment8);
      this.rs.Appointments.Add(appointment9);
      this.rs.Appointments.Add(appointment10);
      this.rs.Appointments.Add(appointment11);
      this.rs.Appointments.Add(appointment12);
      this.rs.Appointments.Add(appointment13);
      this.rs.Appointments.Add(appointment14);
      this.rs.Appointments.Add(appointment15);
      this.rs.Appointments.Add(appointment16);
      this.rs.Appointments.Add(appointment17);
      this.rs.Appointments.Add(appointment18);
      this.rs.Appointments.Add(appointment19);
      this.rs.BehaviorsOptions = PrivoTra.Calendars.BehaviorOptions.CheckIntersectMoving | PrivoTra.Calendars.BehaviorOptions.AllSelect | PrivoTra.Calendars.BehaviorOptions.VerticalLines | PrivoTra.Calendars.BehaviorOptions.RowHorzLines | PrivoTra.Calendars.BehaviorOptions.OwnerBackground;
      this.rs.CalendarVersion = 1;
      this.rs.ConnectorStyle = PrivoTra.Calendars.ConnectorStyle.Elbow;
      this.rs.DatesLabelColor = System.Drawing.Color.LightSeaGreen;
      this.rs.DatesLabelColorSecond = System.Drawing.Color.Aquamarine;
      this.rs.Dock = System.Windows.Forms.DockStyle.Fill;
      this.rs.FirstDateTime = new System.DateTime(2010, 6, 12, 0, 0, 0, 0);
      this.rs.GrowMode = PrivoTra.Calendars.GrowMode.MoveOver;
      this.rs.HeaderStyle = PrivoTra.Calendars.ResourceSchedulerHeaderStyle.XP;
      this.rs.HoursResolution = PrivoTra.Calendars.HoursResolutions.Hour8;
      this.rs.ImageList = this.imageList1;
      this.rs.LeftResourceColumns.Add(this.columnTitle);
      this.rs.LeftResourceColumns.Add(this.columnID);
      this.rs.LeftResourceWidth = 155;
      this.rs.Location = new System.Drawing.Point(0, 0);
      this.rs.Name = "rs";
      resource1.BackColor = System.Drawing.Color.LightBlue;
      resource1.ForceEmpty = true;
      resource1.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Scheduler project"));
      resource1.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A", 2));
      resource2.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Make a concept", 1));
      resource2.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A1"));
      resource3.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Discuss about problems", 1));
      resource3.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A50"));
      resource4.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Plan interface", 1));
      resource4.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A26"));
      resource5.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Class project", 1));
      resource5.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A128"));
      resource6.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Paint implementation", 1));
      resource6.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A306"));
      resource7.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Mouse implementation", 1));
      resource7.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A4"));
      resource8.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Testing", 1));
      resource8.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A67"));
      resource9.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Deploying", 1));
      resource9.SubItems.Add(new PrivoTra.Calendars.ResourceItem("A450"));
      resource10.BackColor = System.Drawing.Color.LightBlue;
      resource10.ForceEmpty = true;
      resource10.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Database project"));
      resource10.SubItems.Add(new PrivoTra.Calendars.ResourceItem("D", 3));
      resource11.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Create tables", 0));
      resource11.SubItems.Add(new PrivoTra.Calendars.ResourceItem("D2"));
      resource12.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Make a stored procedures", 0));
      resource12.SubItems.Add(new PrivoTra.Calendars.ResourceItem("D387"));
      resource13.SubItems.Add(new PrivoTra.Calendars.ResourceItem("Fill with demo data", 0));
      resource13.SubItems.Add(new PrivoTra.Calendars.ResourceItem("D3"));
      this.rs.Resources.Add(resource1);
      this.rs.Resources.Add(resource2);
      this.rs.Resources.Add(resource3);
      this.rs.Resources.Add(resource4);
      this.rs.Resources.Add(resource5);
      this.rs.Resources.Add(resource6);
      this.rs.Resources.Add(resource7);
      this.rs.Resources.Add(resource8);
      this.rs.Resources.Add(resource9);
      this.rs.Resources.Add(resource10);
      this.rs.Resources.Add(resource11);
      this.rs.Resources.Add(resource12);
      this.rs.Resources.Add(resource13);
      this.rs.Size = new System.Drawing.Size(664, 381);
      this.rs.TabIndex = 0;
      this.rs.QueryAppointmentDrag += new PrivoTra.Calendars.QueryAppointmentDragEventHandler(this.rs_QueryAppointmentDrag);
      this.rs.AppointmentChanged += new PrivoTra.Calendars.AppointmentEventHandler(this.rs_AppointmentChanged);
      this.rs.SplitAppointment += new PrivoTra.Calendars.SplitAppointmentEventHandler(this.rs_SplitAppointment);
      // 
      // imageList1
      // 
      this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
      this.imageList1.TransparentColor = System.Drawing.Color.Yellow;
      this.imageList1.Images.SetKeyName(0, "");
      this.imageList1.Images.SetKeyName(1, "");
      this.imageList1.Images.SetKeyName(2, "");
      this.imageList1.Images.SetKeyName(3, "");
      // 
      // columnTitle
      // 
      this.columnTitle.Caption = "Title";
      this.columnTitle.DataIndex = 0;
      this.columnTitle.Width = 90;
      // 
      // columnID
      // 
      this.columnID.Caption = "ID";
      this.columnID.DataIndex = 1;
      this.columnID.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      // 
      // toolStripContainer1.ContentPanel
      // 
      this.toolStripContainer1.ContentPanel.AutoScroll = true;
      this.toolStripContainer1.ContentPanel.Controls.Add(this.rs);
      this.toolStripContainer1.ContentPanel.Size = new System.Drawing.Size(664, 381);
      this.toolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.toolStripContainer1.Location = new System.Drawing.Point(0, 0);
      this.toolStripContainer1.Name = "toolStripContainer1";
      this.toolStripContainer1.Size = new System.Drawing.Size(664, 406);
      this.toolStripContainer1.TabIndex = 2;
      this.toolStripContainer1.Text = "toolStripContainer1";
      // 
      // toolStripContainer1.TopToolStripPanel
      // 
      this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.toolStrip1);
      // 
      // toolStrip1
      // 
      this.toolStrip1.Dock = System.Windows.Forms.DockStyle.None;
      this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolCheckSplitMode,
            this.toolIncreaseMode,
            this.toolAddNewItem});
      this.toolStrip1.Location = new System.Drawing.Point(3, 0);
      this.toolStrip1.Name = "toolStrip1";
      this.toolStrip1.Size = new System.Drawing.Size(253, 25);
      this.toolStrip1.TabIndex = 0;
      // 
      // toolCheckSplitMode
      // 
      this.toolCheckSplitMode.CheckOnClick = true;
      this.toolCheckSplitMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
      this.toolCheckSplitMode.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.toolCheckSplitMode.Name = "toolCheckSplitMode";
      this.toolCheckSplitMode.Size = new System.Drawing.Size(68, 22);
      this.toolCheckSplitMode.Text = "&Split mode";
      this.toolCheckSplitMode.ToolTipText = "Allows split an appointment to two piece";
      this.toolCheckSplitMode.CheckedChanged += new System.EventHandler(this.checkSplitMode_CheckedChanged);
      // 
      // toolIncreaseMode
      // 
      this.toolIncreaseMode.CheckOnClick = true;
      this.toolIncreaseMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
      this.toolIncreaseMode.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.toolIncreaseMode.Name = "toolIncreaseMode";
      this.toolIncreaseMode.Size = new System.Drawing.Size(88, 22);
      this.toolIncreaseMode.Text = "&Increase mode";
      this.toolIncreaseMode.ToolTipText = "Disallows move start date of an appointment before\r\nstop date previous appointmen" +
          "t in the chain";
      this.toolIncreaseMode.CheckedChanged += new System.EventHandler(this.checkIncreaseMode_CheckedChanged);
      // 
      // toolAddNewItem
      // 
      this.toolAddNewItem.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.toolAddNewItem.Name = "toolAddNewItem";
      this.toolAddNewItem.Size = new System.Drawing.Size(85, 22);
      this.toolAddNewItem.Text = "&Add new item";
      this.toolAddNewItem.ToolTipText = "Adds a new resource row below current selected one";
      this.toolAddNewItem.Click += new System.EventHandler(this.buttonAddItem_Click);
      // 
      // GanttDemoForm
      // 
      this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
      this.ClientSize = new System.Drawing.Size(664, 406);
      this.Controls.Add(this.toolStripContainer1);
      this.Name = "GanttDemoForm";
      this.Text = "Gantt Demo";
      this.toolStripContainer1.ContentPanel.ResumeLayout(false);
      this.toolStripContainer1.TopToolStripPanel.ResumeLayout(false);
      this.toolStripContainer1.TopToolStripPanel.PerformLayout();
      this.toolStripContainer1.ResumeLayout(false);
      this.toolStripContainer1.PerformLayout();
      this.toolStrip1.ResumeLayout(false);
      this.toolStrip1.PerformLayout();
      this.ResumeLayout(false);

    }
  }
}
