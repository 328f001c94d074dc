Imports System.IO
Imports System.Drawing.Printing
Imports PrivoTra.Calendars

Public Class MainForm

    Private databaseFile As String

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dbFilename As String = "Appointments.mdb"
        ' The database is looked for next to the assembly first, then one folder up. The fallback
        ' path is used without checking that the file exists there.
        databaseFile = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)
        If (Not File.Exists(Path.Combine(databaseFile, dbFilename))) Then
            databaseFile = Path.Combine(databaseFile, "..")
        End If
        databaseFile = Path.Combine(databaseFile, dbFilename)

        ' Load all the appointments from the database
        Using adapter As AppointmentsDataSetTableAdapters.AppsTableAdapter = CreateAdapter()
            ' databaseFile must be set before CreateAdapter runs, because every adapter takes its
            ' path from it.
            adapter.Fill(ds.Apps)
        End Using

        For Each row As AppointmentsDataSet.AppsRow In ds.Apps.Rows
            ' Create an appointment and add it in the calendar
            Dim dap As New Appointment()
            ' Each appointment's Tag holds its row. The delete and update paths cast Tag back to a
            ' row, so every appointment in the calendar needs one.
            CopyToAppointment(row, dap)
            cal.Appointments.Add(dap)
            ' This link between the appointment and its corresponding row will 
            ' allow to make an update of the datarow each time an appointment 
            ' change occurs.
            dap.Tag = row
        Next

    End Sub

    Private Function CreateAdapter() As AppointmentsDataSetTableAdapters.AppsTableAdapter

        Dim adapter As New AppointmentsDataSetTableAdapters.AppsTableAdapter()
        ' String.Format puts the database path in place of the {0} in the connection string. Every
        ' new adapter needs this before it touches the file.
        adapter.Connection.ConnectionString = String.Format(adapter.Connection.ConnectionString, databaseFile)
        Return adapter

    End Function

    ''' <summary>
    ''' allDay is true only when both ends fall at midnight. For example, 9:00–10:00 gives False,
    ''' while Monday 0:00 to Tuesday 0:00 gives True.
    ''' </summary>
    Private Sub cal_Default(ByVal sender As Object, ByVal e As System.EventArgs) Handles cal.[Default]

        ' A new appointment is asked to fill the selected date range.

        ' Get if this new appointment is all day
        Dim allDay As Boolean = ( _
         cal.SelectedDateBegin.TimeOfDay.Equals(TimeSpan.Zero) And _
         cal.SelectedDateEnd.TimeOfDay.Equals(TimeSpan.Zero))

        ' Create the appointment
        Dim dap As New Appointment( _
            cal.SelectedDateBegin, _
            cal.SelectedDateEnd, _
            allDay, _
            cal.SelectedResource)

        ' Store also the resource index
        dap.ResourceIndex = cal.SelectedResource

        ' Disactivate the background
        dap.BusyColor = Color.Navy

        ' Add the appointment to the database
        Dim row As AppointmentsDataSet.AppsRow = ds.Apps.NewAppsRow()
        ' This link between the appointment and its corresponding row will 
        ' allow to make an update of the datarow each time an appointment 
        ' change occurs.
        dap.Tag = row
        CopyToRow(dap, row)
        ' This only adds the row to the table. Nothing is written to the file until a later Update
        ' call.
        ds.Apps.AddAppsRow(row)

        ' Add the appointment to the Calendar
        cal.Appointments.Add(dap)
        ' Set it visible and enter edit mode
        dap.EnsureVisible()
        dap.Edit()

    End Sub

    Private Sub cal_AppointmentChanged(ByVal sender As Object, ByVal args As AppointmentEventArgs) Handles cal.AppointmentChanged

        Dim dap As Appointment = args.Appointment
        ' Returning here skips Update, so any pending row changes stay unsaved until the next
        ' change.
        If (args.ProposalDbAction = ProposalDbAction.NoAction) Then
            ' Do nothing
            Return
        End If
        If (args.ProposalDbAction = ProposalDbAction.Delete) Then
            Dim row As AppointmentsDataSet.AppsRow = CType(dap.Tag, AppointmentsDataSet.AppsRow)
            row.Delete()
        ElseIf (args.ProposalDbAction = ProposalDbAction.Insert) Then
            ' Insert gives the appointment a new row and replaces whatever Tag held before.
            Dim row As AppointmentsDataSet.AppsRow = ds.Apps.NewAppsRow()
            dap.Tag = row
            CopyToRow(dap, row)
            ds.Apps.AddAppsRow(row)
        Else
            ' Any other action is treated as an edit of the row already linked through Tag.
            CopyToRow(dap, CType(dap.Tag, AppointmentsDataSet.AppsRow))
        End If

        ' Allow Update/Delete
        Using adapter As AppointmentsDataSetTableAdapters.AppsTableAdapter = CreateAdapter()
            ' Update(ds) writes every pending change in the dataset, including rows added in
            ' cal_Default.
            adapter.Update(ds)
        End Using

    End Sub


    Public Sub CopyToRow(ByVal ap As Appointment, ByVal apRow As AppointmentsDataSet.AppsRow)

        apRow.TextInfo = ap.Text
        apRow.AllDay = ap.AllDayEvent
        apRow.DateFrom = ap.Start
        apRow.DateTo = ap.End
        apRow.Progress = ap.Progress
        apRow.Resource = ap.ResourceIndex

    End Sub

    Public Sub CopyToAppointment(ByVal apRow As AppointmentsDataSet.AppsRow, ByVal ap As Appointment)

        ap.Text = apRow.TextInfo
        ap.AllDayEvent = apRow.AllDay
        ap.Start = apRow.DateFrom
        ap.End = apRow.DateTo
        ap.Progress = apRow.Progress
        ap.ResourceIndex = apRow.Resource

        ' Desactivate background
        ap.BusyColor = Color.Navy

    End Sub


    ''' <summary>
    ''' The selection is copied first because removing appointments changes
    ''' cal.Appointments.Selected during the loop.
    ''' </summary>
    Private Sub DeleteMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteSelectedAppointmentToolStripMenuItem.Click

        ' Make a copy of the selected collection
        Dim list As New List(Of Appointment)(cal.Appointments.Selected)

        ' Delete the selected appointments
        For Each dap As Appointment In list
            ' The row is read from Tag before the appointment is removed from the calendar.
            Dim row As AppointmentsDataSet.AppsRow = DirectCast(dap.Tag, AppointmentsDataSet.AppsRow)
            cal.Appointments.Remove(dap)
            row.Delete()
        Next

        ' Allow update/delete
        Using adapter As AppointmentsDataSetTableAdapters.AppsTableAdapter = CreateAdapter()
            adapter.Update(ds)
        End Using

    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        PrivoTra.Forms.Demo.Show(False)
    End Sub

    Private Sub PrintMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click

        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' PrintPage occurs when a page is to be printed.
        ' This routine prints all the calendar.
        Dim f As New Font("Times New Roman", 24)
        e.Graphics.DrawString("Go! Calendar print demo.", f, SystemBrushes.WindowText, e.PageBounds.X + 98, 100)

        If (cal.PrintingMode = PrintingMode.NoBackgrounds) Then
            e.Graphics.DrawString("A simplified view.", f, SystemBrushes.WindowText, e.PageBounds.X + 98, 160)
            e.Graphics.DrawString("PrintingMode.NoBackgrounds", f, SystemBrushes.WindowText, e.PageBounds.X + 98, 200)
        Else
            e.Graphics.DrawString("What You See Is What You Get", f, SystemBrushes.WindowText, e.PageBounds.X + 98, 160)
            e.Graphics.DrawString("PrintingMode.Standard", f, SystemBrushes.WindowText, e.PageBounds.X + 98, 200)
        End If
        f.Dispose()
        ' The frame sits 2 px outside the print area on every side. For example, x+98 against
        ' x+100 and width-196 against width-200.
        e.Graphics.DrawRectangle(SystemPens.ControlText, e.PageBounds.X + 98, 298, e.PageBounds.Width - 196, 604)

        cal.Print(e.Graphics, New Rectangle(e.PageBounds.X + 100, 300, e.PageBounds.Width - 200, 600))

    End Sub

End Class
