using System;
using System.Collections;
using System.Data;

namespace PrivoTra.ComboDemo
{
    /// <summary>
    /// The Apps dataset: one Appointment table, read and written as XML.
    /// </summary>
    [System.ComponentModel.DesignerCategory("code")]
    public class Apps : DataSet
    {
        public Apps()
        {
            DataSetName = "Apps";
            Tables.Add(new AppointmentDataTable());
        }

        public AppointmentDataTable Appointment
        {
            get { return (AppointmentDataTable)Tables["Appointment"]; }
        }

        public class AppointmentDataTable : DataTable, IEnumerable
        {
            public AppointmentDataTable() : base("Appointment")
            {
                Columns.Add("DateBegin", typeof(DateTime));
                Columns.Add("DateEnd", typeof(DateTime));
                Columns.Add("Text", typeof(string)).DefaultValue = "";
                // The colours stay null where the appointment has none.
                Columns.Add("BusyColor", typeof(int));
                Columns.Add("BackColor", typeof(int));
                Columns.Add("AllDay", typeof(bool)).DefaultValue = false;
                Columns.Add("ResourceIndex", typeof(int)).DefaultValue = 0;
                Columns.Add("LinkWithNext", typeof(bool)).DefaultValue = false;
                Columns.Add("ToolTip", typeof(string)).DefaultValue = "";
                Columns.Add("Progress", typeof(int)).DefaultValue = 0;
            }

            public AppointmentRow NewAppointmentRow()
            {
                return (AppointmentRow)NewRow();
            }

            public void AddAppointmentRow(AppointmentRow row)
            {
                Rows.Add(row);
            }

            public IEnumerator GetEnumerator()
            {
                return Rows.GetEnumerator();
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new AppointmentRow(builder);
            }

            protected override Type GetRowType()
            {
                return typeof(AppointmentRow);
            }
        }

        public class AppointmentRow : DataRow
        {
            internal AppointmentRow(DataRowBuilder builder) : base(builder) { }

            public DateTime DateBegin { get { return (DateTime)this["DateBegin"]; } set { this["DateBegin"] = value; } }
            public DateTime DateEnd { get { return (DateTime)this["DateEnd"]; } set { this["DateEnd"] = value; } }
            public string Text { get { return (string)this["Text"]; } set { this["Text"] = value; } }
            public int BusyColor { get { return (int)this["BusyColor"]; } set { this["BusyColor"] = value; } }
            public int BackColor { get { return (int)this["BackColor"]; } set { this["BackColor"] = value; } }
            public bool AllDay { get { return (bool)this["AllDay"]; } set { this["AllDay"] = value; } }
            public int ResourceIndex { get { return (int)this["ResourceIndex"]; } set { this["ResourceIndex"] = value; } }
            public bool LinkWithNext { get { return (bool)this["LinkWithNext"]; } set { this["LinkWithNext"] = value; } }
            public string ToolTip { get { return (string)this["ToolTip"]; } set { this["ToolTip"] = value; } }
            public int Progress { get { return (int)this["Progress"]; } set { this["Progress"] = value; } }

            public bool IsBusyColorNull() { return IsNull("BusyColor"); }
            public bool IsBackColorNull() { return IsNull("BackColor"); }
        }
    }
}
