namespace PrivoTra.ComboDemo
{
    partial class ComboDemoForm
    {
        private System.Windows.Forms.ToolStripContainer toolStripContainer1;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem menuNew;
        private System.Windows.Forms.ToolStripMenuItem menuPrint;
        private System.Windows.Forms.ToolStripMenuItem menuSimplePrintMode;
        private System.Windows.Forms.ToolStripMenuItem menuExit;
        private System.Windows.Forms.ToolStripMenuItem menuNavigator;
        private System.Windows.Forms.ToolStripMenuItem menuProperties;
        private System.Windows.Forms.ToolStripMenuItem menuLangEN;
        private System.Windows.Forms.ToolStripMenuItem menuLangDE;
        private System.Windows.Forms.ToolStripMenuItem menuLangFR;
        private System.Windows.Forms.ToolStripMenuItem menuLangDA;
        private System.Windows.Forms.ToolStripMenuItem menuLangPL;
        private System.Windows.Forms.ToolStripMenuItem menuAbout;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private ComboCalendar comboCalendar;
        private System.Windows.Forms.PropertyGrid propertyGrid;
        private System.Windows.Forms.MonthCalendar navigatorCalendar;
        private System.Windows.Forms.ToolStripMenuItem menuLoad;
        private System.Windows.Forms.ToolStripMenuItem menuSave;
        private System.Windows.Forms.ToolStripMenuItem menuOpen;
        private System.Windows.Forms.ToolStripMenuItem menuDelete;
        private System.Windows.Forms.ContextMenuStrip appointmentMenuStrip;
        private System.Windows.Forms.ToolStripMenuItem appointmentMenuToolStripMenuItem;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem3;
        private System.Windows.Forms.ContextMenuStrip dateTimeMenuStrip;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem2;
        private System.Windows.Forms.ContextMenuStrip resourceMenuStrip;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
        private System.Windows.Forms.SaveFileDialog saveFileDialog1;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private Apps ds;
        private System.Windows.Forms.PrintPreviewDialog printPreviewDialog;
        private System.Drawing.Printing.PrintDocument printDocument;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
            System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
            System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
            System.Windows.Forms.ToolStripMenuItem editToolStripMenuItem;
            System.Windows.Forms.ToolStripMenuItem viewToolStripMenuItem;
            System.Windows.Forms.ToolStripMenuItem languageToolStripMenuItem;
            System.Windows.Forms.ToolStripMenuItem helpToolStripMenuItem;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ComboDemoForm));
            PrivoTra.Calendars.Appointment appointment1 = new PrivoTra.Calendars.Appointment(new System.DateTime(2010, 11, 17, 10, 0, 0, 0), new System.DateTime(2010, 11, 17, 12, 0, 0, 0), false, 0);
            PrivoTra.Calendars.Appointment appointment2 = new PrivoTra.Calendars.Appointment(new System.DateTime(2010, 11, 15, 12, 0, 0, 0), new System.DateTime(2010, 11, 15, 15, 30, 0, 0), false, 0);
            PrivoTra.Calendars.Appointment appointment3 = new PrivoTra.Calendars.Appointment(new System.DateTime(2010, 11, 18, 14, 0, 0, 0), new System.DateTime(2010, 11, 18, 17, 0, 0, 0), false, 0);
            PrivoTra.Calendars.Appointment appointment4 = new PrivoTra.Calendars.Appointment(new System.DateTime(2010, 11, 18, 0, 0, 0, 0), new System.DateTime(2010, 11, 18, 0, 0, 0, 0), true, 0);
            this.menuNew = new System.Windows.Forms.ToolStripMenuItem();
            this.menuLoad = new System.Windows.Forms.ToolStripMenuItem();
            this.menuSave = new System.Windows.Forms.ToolStripMenuItem();
            this.menuPrint = new System.Windows.Forms.ToolStripMenuItem();
            this.menuSimplePrintMode = new System.Windows.Forms.ToolStripMenuItem();
            this.menuExit = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpen = new System.Windows.Forms.ToolStripMenuItem();
            this.menuDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.menuNavigator = new System.Windows.Forms.ToolStripMenuItem();
            this.menuProperties = new System.Windows.Forms.ToolStripMenuItem();
            this.menuLangEN = new System.Windows.Forms.ToolStripMenuItem();
            this.menuLangDE = new System.Windows.Forms.ToolStripMenuItem();
            this.menuLangFR = new System.Windows.Forms.ToolStripMenuItem();
            this.menuLangDA = new System.Windows.Forms.ToolStripMenuItem();
            this.menuLangPL = new System.Windows.Forms.ToolStripMenuItem();
            this.menuAbout = new System.Windows.Forms.ToolStripMenuItem();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.ds = new PrivoTra.ComboDemo.Apps();
            this.printPreviewDialog = new System.Windows.Forms.PrintPreviewDialog();
            this.printDocument = new System.Drawing.Printing.PrintDocument();
            this.toolStripContainer1 = new System.Windows.Forms.ToolStripContainer();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.comboCalendar = new PrivoTra.Calendars.ComboCalendar();
            this.appointmentMenuStrip = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.appointmentMenuToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.contextMenuStrip = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripMenuItem();
            this.dateTimeMenuStrip = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
            this.navigatorCalendar = new System.Windows.Forms.MonthCalendar();
            this.resourceMenuStrip = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.propertyGrid = new System.Windows.Forms.PropertyGrid();
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            editToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            viewToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            languageToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.ds)).BeginInit();
            this.toolStripContainer1.ContentPanel.SuspendLayout();
            this.toolStripContainer1.TopToolStripPanel.SuspendLayout();
            this.toolStripContainer1.SuspendLayout();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.appointmentMenuStrip.SuspendLayout();
            this.contextMenuStrip.SuspendLayout();
            this.dateTimeMenuStrip.SuspendLayout();
            this.resourceMenuStrip.SuspendLayout();
            this.menuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // fileToolStripMenuItem
            // 
            fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuNew,
            this.menuLoad,
            this.menuSave,
            toolStripSeparator1,
            this.menuPrint,
            this.menuSimplePrintMode,
            toolStripSeparator2,
            this.menuExit});
            fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            fileToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
            fileToolStripMenuItem.Text = "&File";
            // 
            // menuNew
            // 
            this.menuNew.Name = "menuNew";
            this.menuNew.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N)));
            this.menuNew.Size = new System.Drawing.Size(269, 22);
            this.menuNew.Text = "&New";
            this.menuNew.Click += new System.EventHandler(this.menuNew_Click);
            // 
            // menuLoad
            // 
            this.menuLoad.Name = "menuLoad";
            this.menuLoad.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O)));
            this.menuLoad.Size = new System.Drawing.Size(269, 22);
            this.menuLoad.Text = "&Load from XML (ADO.NET)...";
            this.menuLoad.Click += new System.EventHandler(this.menuLoad_Click);
            // 
            // menuSave
            // 
            this.menuSave.Name = "menuSave";
            this.menuSave.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S)));
            this.menuSave.Size = new System.Drawing.Size(269, 22);
            this.menuSave.Text = "&Save to XML (ADO.NET)...";
            this.menuSave.Click += new System.EventHandler(this.menuSave_Click);
            // 
            // toolStripSeparator1
            // 
            toolStripSeparator1.Name = "toolStripSeparator1";
            toolStripSeparator1.Size = new System.Drawing.Size(266, 6);
            // 
            // menuPrint
            // 
            this.menuPrint.Name = "menuPrint";
            this.menuPrint.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.P)));
            this.menuPrint.Size = new System.Drawing.Size(269, 22);
            this.menuPrint.Text = "&Print preview...";
            this.menuPrint.Click += new System.EventHandler(this.menuPrint_Click);
            // 
            // menuSimplePrintMode
            // 
            this.menuSimplePrintMode.Name = "menuSimplePrintMode";
            this.menuSimplePrintMode.Size = new System.Drawing.Size(269, 22);
            this.menuSimplePrintMode.Text = "&Simple print mode";
            this.menuSimplePrintMode.Click += new System.EventHandler(this.menuSimplePrintMode_Click);
            // 
            // toolStripSeparator2
            // 
            toolStripSeparator2.Name = "toolStripSeparator2";
            toolStripSeparator2.Size = new System.Drawing.Size(266, 6);
            // 
            // menuExit
            // 
            this.menuExit.Name = "menuExit";
            this.menuExit.Size = new System.Drawing.Size(269, 22);
            this.menuExit.Text = "&Exit";
            this.menuExit.Click += new System.EventHandler(this.menuExit_Click);
            // 
            // editToolStripMenuItem
            // 
            editToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuOpen,
            this.menuDelete});
            editToolStripMenuItem.Name = "editToolStripMenuItem";
            editToolStripMenuItem.Size = new System.Drawing.Size(39, 20);
            editToolStripMenuItem.Text = "&Edit";
            // 
            // menuOpen
            // 
            this.menuOpen.Name = "menuOpen";
            this.menuOpen.Size = new System.Drawing.Size(276, 22);
            this.menuOpen.Text = "&Open appointment...";
            this.menuOpen.Click += new System.EventHandler(this.menuEdit_Click);
            // 
            // menuDelete
            // 
            this.menuDelete.Name = "menuDelete";
            this.menuDelete.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Delete)));
            this.menuDelete.Size = new System.Drawing.Size(276, 22);
            this.menuDelete.Text = "&Delete selected appointment";
            this.menuDelete.Click += new System.EventHandler(this.menuDelete_Click);
            // 
            // viewToolStripMenuItem
            // 
            viewToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuNavigator,
            this.menuProperties});
            viewToolStripMenuItem.Name = "viewToolStripMenuItem";
            viewToolStripMenuItem.Size = new System.Drawing.Size(44, 20);
            viewToolStripMenuItem.Text = "&View";
            // 
            // menuNavigator
            // 
            this.menuNavigator.Checked = true;
            this.menuNavigator.CheckState = System.Windows.Forms.CheckState.Checked;
            this.menuNavigator.Name = "menuNavigator";
            this.menuNavigator.Size = new System.Drawing.Size(174, 22);
            this.menuNavigator.Text = "&Calendar navigator";
            this.menuNavigator.Click += new System.EventHandler(this.menuNavigator_Click);
            // 
            // menuProperties
            // 
            this.menuProperties.Checked = true;
            this.menuProperties.CheckState = System.Windows.Forms.CheckState.Checked;
            this.menuProperties.Name = "menuProperties";
            this.menuProperties.Size = new System.Drawing.Size(174, 22);
            this.menuProperties.Text = "&Properties";
            this.menuProperties.Click += new System.EventHandler(this.menuProperties_Click);
            // 
            // languageToolStripMenuItem
            // 
            languageToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuLangEN,
            this.menuLangDE,
            this.menuLangFR,
            this.menuLangDA,
            this.menuLangPL});
            languageToolStripMenuItem.Name = "languageToolStripMenuItem";
            languageToolStripMenuItem.Size = new System.Drawing.Size(71, 20);
            languageToolStripMenuItem.Tag = "en";
            languageToolStripMenuItem.Text = "&Language";
            // 
            // menuLangEN
            // 
            this.menuLangEN.Name = "menuLangEN";
            this.menuLangEN.Size = new System.Drawing.Size(116, 22);
            this.menuLangEN.Tag = "en";
            this.menuLangEN.Text = "&English";
            this.menuLangEN.Click += new System.EventHandler(this.menuLang_Click);
            // 
            // menuLangDE
            // 
            this.menuLangDE.Name = "menuLangDE";
            this.menuLangDE.Size = new System.Drawing.Size(116, 22);
            this.menuLangDE.Tag = "de";
            this.menuLangDE.Text = "&German";
            this.menuLangDE.Click += new System.EventHandler(this.menuLang_Click);
            // 
            // menuLangFR
            // 
            this.menuLangFR.Name = "menuLangFR";
            this.menuLangFR.Size = new System.Drawing.Size(116, 22);
            this.menuLangFR.Tag = "fr";
            this.menuLangFR.Text = "&French";
            this.menuLangFR.Click += new System.EventHandler(this.menuLang_Click);
            // 
            // menuLangDA
            // 
            this.menuLangDA.Name = "menuLangDA";
            this.menuLangDA.Size = new System.Drawing.Size(116, 22);
            this.menuLangDA.Tag = "da";
            this.menuLangDA.Text = "&Danish";
            this.menuLangDA.Click += new System.EventHandler(this.menuLang_Click);
            // 
            // menuLangPL
            // 
            this.menuLangPL.Name = "menuLangPL";
            this.menuLangPL.Size = new System.Drawing.Size(116, 22);
            this.menuLangPL.Tag = "pl";
            this.menuLangPL.Text = "&Polish";
            this.menuLangPL.Click += new System.EventHandler(this.menuLang_Click);
            // 
            // helpToolStripMenuItem
            // 
            helpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuAbout});
            helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            helpToolStripMenuItem.Size = new System.Drawing.Size(44, 20);
            helpToolStripMenuItem.Text = "&Help";
            // 
            // menuAbout
            // 
            this.menuAbout.Name = "menuAbout";
            this.menuAbout.Size = new System.Drawing.Size(116, 22);
            this.menuAbout.Text = "&About...";
            this.menuAbout.Click += new System.EventHandler(this.menuAbout_Click);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.DefaultExt = "xml";
            this.saveFileDialog1.FileName = "Apps.xml";
            this.saveFileDialog1.Filter = "XML files|*.xml|All files|*.*";
            this.saveFileDialog1.Title = "Save appointments to file";
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.DefaultExt = "xml";
            this.openFileDialog1.FileName = "Apps.xml";
            this.openFileDialog1.Filter = "XML files|*.xml|All files|*.*";
            this.openFileDialog1.Title = "Load appointments from file";
            // 
            // ds
            // 
            this.ds.DataSetName = "Apps";
            this.ds.Locale = new System.Globalization.CultureInfo("en-US");
            this.ds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // printPreviewDialog
            // 
            this.printPreviewDialog.AutoScrollMargin = new System.Drawing.Size(0, 0);
            this.printPreviewDialog.AutoScrollMinSize = new System.Drawing.Size(0, 0);
            this.printPreviewDialog.ClientSize = new System.Drawing.Size(400, 300);
            this.printPreviewDialog.Document = this.printDocument;
            this.printPreviewDialog.Enabled = true;
            this.printPreviewDialog.Icon = ((System.Drawing.Icon)(resources.GetObject("printPreviewDialog.Icon")));
            this.printPreviewDialog.Name = "printPreviewDialog";
            this.printPreviewDialog.UseAntiAlias = true;
            this.printPreviewDialog.Visible = false;
            // 
            // printDocument
            // 
            this.printDocument.DocumentName = "Calendar printing";
            this.printDocument.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.printDocument_PrintPage);
            this.printDocument.EndPrint += new System.Drawing.Printing.PrintEventHandler(this.printDocument_EndPrint);
            this.printDocument.BeginPrint += new System.Drawing.Printing.PrintEventHandler(this.printDocument_BeginPrint);
            // 
            // toolStripContainer1
            // 
            // 
            // toolStripContainer1.ContentPanel
            // 
            this.toolStripContainer1.ContentPanel.Controls.Add(this.splitContainer1);
            this.toolStripContainer1.ContentPanel.Size = new System.Drawing.Size(668, 462);
            this.toolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.toolStripContainer1.Location = new System.Drawing.Point(0, 0);
            this.toolStripContainer1.Name = "toolStripContainer1";
            this.toolStripContainer1.Size = new System.Drawing.Size(668, 486);
            this.toolStripContainer1.TabIndex = 2;
            this.toolStripContainer1.Text = "toolStripContainer1";
            // 
            // toolStripContainer1.TopToolStripPanel
            // 
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.menuStrip1);
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2;
            this.splitContainer1.Location = new System.Drawing.Point(0, 0);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.comboCalendar);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.propertyGrid);
            this.splitContainer1.Panel2.Controls.Add(this.navigatorCalendar);
            this.splitContainer1.Size = new System.Drawing.Size(668, 462);
            this.splitContainer1.SplitterDistance = 478;
            this.splitContainer1.TabIndex = 0;
            // 
            // comboCalendar
            // 
            this.comboCalendar.AppointmentMenuStrip = this.appointmentMenuStrip;
            appointment1.IsRecurring = true;
            appointment1.Recurrence.DaysOfWeekMask = PrivoTra.Calendars.DaysOfWeek.Monday | PrivoTra.Calendars.DaysOfWeek.Tuesday | PrivoTra.Calendars.DaysOfWeek.Wednesday | PrivoTra.Calendars.DaysOfWeek.Thursday | PrivoTra.Calendars.DaysOfWeek.Friday;
            appointment1.Recurrence.Interval = 2;
            appointment1.Text = "Information";
            appointment2.BusyColor = System.Drawing.Color.RoyalBlue;
            appointment2.Text = "Meeting";
            appointment3.BusyColor = System.Drawing.Color.Red;
            appointment3.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            appointment3.Text = "Business lunch";
            appointment4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            appointment4.Text = "Project start";
            appointment4.ToolTip = "A first day of the new project in a Office environment.";
            this.comboCalendar.Appointments.Add(appointment1);
            this.comboCalendar.Appointments.Add(appointment2);
            this.comboCalendar.Appointments.Add(appointment3);
            this.comboCalendar.Appointments.Add(appointment4);
            this.comboCalendar.CalendarVersion = 1;
            this.comboCalendar.ContextMenuStrip = this.contextMenuStrip;
            this.comboCalendar.CurrentView = PrivoTra.Calendars.CalendarView.Monthly;
            this.comboCalendar.DailyCalendar.CalendarVersion = 1;
            this.comboCalendar.DailyCalendar.ContextMenuStrip = this.contextMenuStrip;
            this.comboCalendar.DailyCalendar.FirstDate = new System.DateTime(2010, 11, 16, 0, 0, 0, 0);
            this.comboCalendar.DailyCalendar.VisibleColumns = 5;
            this.comboCalendar.DateTimeMenuStrip = this.dateTimeMenuStrip;
            this.comboCalendar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.comboCalendar.FirstDateTime = new System.DateTime(2010, 11, 16, 0, 0, 0, 0);
            this.comboCalendar.LinkedCalendar = this.navigatorCalendar;
            this.comboCalendar.Location = new System.Drawing.Point(0, 0);
            this.comboCalendar.MonthlyCalendar.CalendarVersion = 1;
            this.comboCalendar.MonthlyCalendar.ContextMenuStrip = this.contextMenuStrip;
            this.comboCalendar.Name = "comboCalendar";
            this.comboCalendar.ResourceMenuStrip = this.resourceMenuStrip;
            this.comboCalendar.ResourceScheduler.CalendarVersion = 1;
            this.comboCalendar.ResourceScheduler.ContextMenuStrip = this.contextMenuStrip;
            this.comboCalendar.Size = new System.Drawing.Size(478, 462);
            this.comboCalendar.TabIndex = 1;
            this.comboCalendar.WeeklyCalendar.CalendarVersion = 1;
            this.comboCalendar.WeeklyCalendar.ContextMenuStrip = this.contextMenuStrip;
            this.comboCalendar.WeeklyCalendar.FirstDate = new System.DateTime(2010, 11, 16, 0, 0, 0, 0);
            this.comboCalendar.Default += new System.EventHandler(this.cal_Default);
            // 
            // appointmentMenuStrip
            // 
            this.appointmentMenuStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.appointmentMenuToolStripMenuItem});
            this.appointmentMenuStrip.Name = "appointmentMenuStrip";
            this.appointmentMenuStrip.Size = new System.Drawing.Size(180, 26);
            // 
            // appointmentMenuToolStripMenuItem
            // 
            this.appointmentMenuToolStripMenuItem.Enabled = false;
            this.appointmentMenuToolStripMenuItem.Name = "appointmentMenuToolStripMenuItem";
            this.appointmentMenuToolStripMenuItem.Size = new System.Drawing.Size(179, 22);
            this.appointmentMenuToolStripMenuItem.Text = "Appointment menu";
            // 
            // contextMenuStrip
            // 
            this.contextMenuStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItem3});
            this.contextMenuStrip.Name = "appointmentMenuStrip";
            this.contextMenuStrip.Size = new System.Drawing.Size(167, 26);
            // 
            // toolStripMenuItem3
            // 
            this.toolStripMenuItem3.Enabled = false;
            this.toolStripMenuItem3.Name = "toolStripMenuItem3";
            this.toolStripMenuItem3.Size = new System.Drawing.Size(166, 22);
            this.toolStripMenuItem3.Text = "Workspace menu";
            // 
            // dateTimeMenuStrip
            // 
            this.dateTimeMenuStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItem2});
            this.dateTimeMenuStrip.Name = "appointmentMenuStrip";
            this.dateTimeMenuStrip.Size = new System.Drawing.Size(173, 26);
            // 
            // toolStripMenuItem2
            // 
            this.toolStripMenuItem2.Enabled = false;
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.Size = new System.Drawing.Size(172, 22);
            this.toolStripMenuItem2.Text = "Date && time menu";
            // 
            // navigatorCalendar
            // 
            this.navigatorCalendar.Dock = System.Windows.Forms.DockStyle.Top;
            this.navigatorCalendar.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.navigatorCalendar.Location = new System.Drawing.Point(0, 0);
            this.navigatorCalendar.MaxSelectionCount = 1000;
            this.navigatorCalendar.Name = "navigatorCalendar";
            this.navigatorCalendar.SelectionRange = new System.Windows.Forms.SelectionRange(new System.DateTime(2010, 11, 16, 0, 0, 0, 0), new System.DateTime(2010, 11, 20, 0, 0, 0, 0));
            this.navigatorCalendar.TabIndex = 1;
            // 
            // resourceMenuStrip
            // 
            this.resourceMenuStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItem1});
            this.resourceMenuStrip.Name = "appointmentMenuStrip";
            this.resourceMenuStrip.Size = new System.Drawing.Size(157, 26);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Enabled = false;
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(156, 22);
            this.toolStripMenuItem1.Text = "Resource menu";
            // 
            // propertyGrid
            // 
            this.propertyGrid.CommandsBackColor = System.Drawing.SystemColors.ControlLightLight;
            this.propertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.propertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar;
            this.propertyGrid.Location = new System.Drawing.Point(0, 162);
            this.propertyGrid.Name = "propertyGrid";
            this.propertyGrid.SelectedObject = this.comboCalendar;
            this.propertyGrid.Size = new System.Drawing.Size(186, 300);
            this.propertyGrid.TabIndex = 2;
            // 
            // menuStrip1
            // 
            this.menuStrip1.Dock = System.Windows.Forms.DockStyle.None;
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            fileToolStripMenuItem,
            editToolStripMenuItem,
            viewToolStripMenuItem,
            languageToolStripMenuItem,
            helpToolStripMenuItem});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(668, 24);
            this.menuStrip1.TabIndex = 0;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // ComboDemoForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(668, 486);
            this.Controls.Add(this.toolStripContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.menuStrip1;
            this.Name = "ComboDemoForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds;
            this.Text = "Combo Calendar Demo - PrivoTra!";
            ((System.ComponentModel.ISupportInitialize)(this.ds)).EndInit();
            this.toolStripContainer1.ContentPanel.ResumeLayout(false);
            this.toolStripContainer1.TopToolStripPanel.ResumeLayout(false);
            this.toolStripContainer1.TopToolStripPanel.PerformLayout();
            this.toolStripContainer1.ResumeLayout(false);
            this.toolStripContainer1.PerformLayout();
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.ResumeLayout(false);
            this.appointmentMenuStrip.ResumeLayout(false);
            this.contextMenuStrip.ResumeLayout(false);
            this.dateTimeMenuStrip.ResumeLayout(false);
            this.resourceMenuStrip.ResumeLayout(false);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
