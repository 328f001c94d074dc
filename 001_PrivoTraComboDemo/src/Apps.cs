/*
 * A typed DataSet named Apps with a single Appointment table whose rows are AppointmentRow
 * objects, so appointment fields are read and set as properties rather than by column name. The
 * table overrides the DataTable row factory, so every row it creates is an AppointmentRow, whether
 * it comes from NewAppointmentRow or from reading XML. Text, AllDay, ResourceIndex, LinkWithNext,
 * ToolTip and Progress read a default when their cell is null. DateBegin, DateEnd and the two
 * colours cast the cell directly.
 */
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
        /// <summary>
        /// DataSetName becomes the root element when the set is written as XML, and the table name
        /// becomes each row's element, as in &lt;Apps&gt;&lt;Appointment&gt;.
        /// </summary>
        public Apps()
        {
            DataSetName = "Apps";
            Tables.Add(new AppointmentDataTable());
        }

        public AppointmentDataTable Appointment
        {
            // Looks the table up by the name passed to the base constructor of
            // AppointmentDataTable, so the two names must match or this returns null.
            get { return (AppointmentDataTable)Tables["Appointment"]; }
        }

        public class AppointmentDataTable : DataTable, IEnumerable
        {
            public AppointmentDataTable() : base("Appointment")
            {
                Columns.Add("DateBegin", typeof(DateTime));
                Columns.Add("DateEnd", typeof(DateTime));
                Columns.Add("Text", typeof(string));
                // The colours stay null where the appointment has none.
                Columns.Add("BusyColor", typeof(int));
                Columns.Add("BackColor", typeof(int));
                Columns.Add("AllDay", typeof(bool));
                Columns.Add("ResourceIndex", typeof(int));
                Columns.Add("LinkWithNext", typeof(bool));
                Columns.Add("ToolTip", typeof(string));
                Columns.Add("Progress", typeof(int));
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

            /// <summary>
            /// DataTable calls this for every row it makes, so the cast in NewAppointmentRow holds,
            /// and so do casts of enumerated rows to AppointmentRow.
            /// </summary>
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
            public string Text { get { return Get("Text", ""); } set { this["Text"] = value; } }
            /// <summary>
            /// A null colour cell holds DBNull, and this cast throws InvalidCastException on it, so
            /// check IsBusyColorNull or IsBackColorNull before reading.
            /// </summary>
            public int BusyColor { get { return (int)this["BusyColor"]; } set { this["BusyColor"] = value; } }
            public int BackColor { get { return (int)this["BackColor"]; } set { this["BackColor"] = value; } }
            public bool AllDay { get { return Get("AllDay", false); } set { this["AllDay"] = value; } }
            public int ResourceIndex { get { return Get("ResourceIndex", 0); } set { this["ResourceIndex"] = value; } }
            public bool LinkWithNext { get { return Get("LinkWithNext", false); } set { this["LinkWithNext"] = value; } }
            public string ToolTip { get { return Get("ToolTip", ""); } set { this["ToolTip"] = value; } }
            public int Progress { get { return Get("Progress", 0); } set { this["Progress"] = value; } }

            // A column a hand-written file leaves out reads as its default.
            T Get<T>(string column, T fallback)
            {
                // IsNull is true for DBNull; for example, a row read from XML with no AllDay
                // element gives false here.
                return IsNull(column) ? fallback : (T)this[column];
            }

            public bool IsBusyColorNull() { return IsNull("BusyColor"); }
            public bool IsBackColorNull() { return IsNull("BackColor"); }
        }
    }
}
