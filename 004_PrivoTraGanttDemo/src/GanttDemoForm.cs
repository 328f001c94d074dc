/*
 * Keeps a Gantt chart consistent while the user edits it. Resource rows with a non-empty BackColor
 * are group headers, and the rows after them with an empty BackColor are that group's members. The
 * header row's appointment is stretched to span its members after each drop, cancelled drag or
 * split. Drags are refused for appointments with a BusyColor and for moves that would cross or
 * land on a header row. Toolbar buttons switch split and grow modes and insert rows, shifting
 * appointments so they stay on their rows.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using PrivoTra.Calendars;

namespace PrivoTra.GanttDemo
{
  /// <summary>
  /// Demo gantt form.
  /// </summary>
  public partial class GanttDemoForm : System.Windows.Forms.Form
  {
    /// <summary>
    /// Construct demo gantt form
    /// </summary>
    public GanttDemoForm()
    {
      //
      // Required for Windows Form Designer support
      //
      InitializeComponent();
      // Indexes are positions in rs.Appointments in the order InitializeComponent added them, so
      // the links can only be made after it runs.
      rs.Appointments[11].Successors.Add(rs.Appointments[15]);
      rs.Appointments[15].Successors.Add(rs.Appointments[16]);
      rs.Appointments[15].Successors.Add(rs.Appointments[17]);
      rs.Appointments[15].Successors.Add(rs.Appointments[18]);
      recalcSummaryAppointment(rs.Appointments[15]);
    }

    private void rs_AppointmentChanged(object sender, PrivoTra.Calendars.AppointmentEventArgs args)
    {
      // A drop, a cancelled drag or a split can change a member's dates, so the group's summary
      // bar is recomputed.
      switch (args.Reason)
      {
        case PrivoTra.Calendars.AppointmentChangeReason.DragCanceled:
        case PrivoTra.Calendars.AppointmentChangeReason.DragDrop:
        case PrivoTra.Calendars.AppointmentChangeReason.Split:
          recalcSummaryAppointment(args.Appointment);
          break;
        case PrivoTra.Calendars.AppointmentChangeReason.Add:
          args.Appointment.EndTerminator = PrivoTra.Calendars.AppTerminator.None;
          break;
        case PrivoTra.Calendars.AppointmentChangeReason.DragStart:
          args.Appointment.BeginTerminator = PrivoTra.Calendars.AppTerminator.None;
          break;
        default:
          break;
      }
    }

    private void recalcSummaryAppointment(Appointment appointment)
    {
      int firstResourceIndex = appointment.ResourceIndex;
      // Walks up to the nearest header row; this requires a header at or above the appointment's
      // row.
      for (; rs.Resources[firstResourceIndex].BackColor == Color.Empty; firstResourceIndex--) { }
      Appointment summaryAppointment = null;
      int lastResourceIndex = firstResourceIndex + 1;
      // Members are the rows strictly between the header and the next header or the end. For an
      // appointment on row 11, the header is row 9 and lastResourceIndex ends at 13, so rows 10 to
      // 12 count.
      for (; lastResourceIndex < rs.Resources.Count && rs.Resources[lastResourceIndex].BackColor == Color.Empty; lastResourceIndex++) { }

      DateTime minStart = DateTime.MaxValue;
      DateTime maxEnd = DateTime.MinValue;
      foreach (Appointment app in rs.Appointments)
      {
        // The appointment on the header row is the summary; if there are several, the last one in
        // the collection wins.
        if (firstResourceIndex == app.ResourceIndex)
          summaryAppointment = app;
        else if (firstResourceIndex < app.ResourceIndex && app.ResourceIndex < lastResourceIndex)
        {
          if (minStart > app.Start)
          {
            minStart = app.Start;
          }
          if (maxEnd < app.End)
          {
            maxEnd = app.End;
          }
        }
      }
      summaryAppointment.Start = minStart;
      summaryAppointment.End = maxEnd;
    }

    private void rs_QueryAppointmentDrag(object sender, PrivoTra.Calendars.QueryAppointmentDragEventArgs args)
    {
      ResourceCollection rc = rs.Resources;
      // Appointments with any BusyColor set can never be dragged.
      if (args.Appointment.BusyColor != Color.Empty)
      {
        args.Valid = false;
        return;
      }
      // Checking every row from the original to the target row, inclusive, keeps a drag inside one
      // group. A header's own appointment can't be dragged either, because its row is a header.
      int start = Math.Min(args.OriginalResourceIndex, args.Appointment.ResourceIndex);
      int end = Math.Max(args.OriginalResourceIndex, args.Appointment.ResourceIndex);
      for (int i = start; i <= end; i++)
        if (rc[i].BackColor != Color.Empty)
        {
          args.Valid = false;
          return;
        }
    }

    private void checkSplitMode_CheckedChanged(object sender, System.EventArgs e)
    {
      rs.SplitMode = toolCheckSplitMode.Checked;
    }

    private void rs_SplitAppointment(object sender, PrivoTra.Calendars.SplitAppointmentEventArgs args)
    {
      // Unchecking raises CheckedChanged, which turns rs.SplitMode off, so each press allows one
      // split.
      toolCheckSplitMode.Checked = false;
      if (args.Appointment.BusyColor != Color.Empty)
        args.Handled = true;
    }

    private void checkIncreaseMode_CheckedChanged(object sender, System.EventArgs e)
    {
      // The button's checked state picks between GrowString and MoveOver.
      if (toolIncreaseMode.Checked)
        rs.GrowMode = PrivoTra.Calendars.GrowMode.GrowString;
      else
        rs.GrowMode = PrivoTra.Calendars.GrowMode.MoveOver;
    }

    private void buttonAddItem_Click(object sender, System.EventArgs e)
    {
      using (NewItemForm newItemForm = new NewItemForm())
      {
        if (newItemForm.ShowDialog(this) == DialogResult.OK)
        {
          PrivoTra.Calendars.Resource resource = new Resource();
          resource.SubItems.Add(new ResourceItem(newItemForm.TitleEdit.Text, (int)newItemForm.ImageIndexEdit.Value));
          resource.SubItems.Add(new ResourceItem(newItemForm.IDEdit.Text));
          // The new row has an empty BackColor, so it joins the group above it as a member.
          int newResourceIndex = rs.SelectedResource + 1;
          rs.Resources.Insert(newResourceIndex, resource);
          rs.SelectedResource = newResourceIndex;
          // Appointments at or below the insertion point move down one row, so each stays with its
          // resource.
          foreach (PrivoTra.Calendars.Appointment app in rs.Appointments)
          {
            if (app.ResourceIndex >= newResourceIndex)
              app.ResourceIndex++;
          }
        }
      }
    }
  }
}
