Imports System.Drawing.Printing
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports System.Reflection
Imports PrivoTra.Calendars
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test, so every test starts from a fresh copy of the
''' database and a newly shown form.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    Private ReadOnly form As AccessDemoVB.MainForm

    Public Sub New()
        ' Overwriting undoes what an earlier test stored. It must come before the form is made,
        ' since the tests expect the four pristine appointments right after Show.
        File.Copy(Path.Combine(AppContext.BaseDirectory, "Pristine.mdb"), Path.Combine(AppContext.BaseDirectory, "Appointments.mdb"), True)
        form = New AccessDemoVB.MainForm()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private ReadOnly Property Cal As DailyCalendar
        Get
            Return form.cal
        End Get
    End Property

    <Fact>
    Public Sub LoadReadsTheAppointmentsOfTheDatabase()
        Assert.Equal(4, Cal.Appointments.Count)
        Assert.Equal("Team meeting", Cal.Appointments(0).Text)
        Assert.Equal(New Date(2009, 7, 14, 9, 0, 0), Cal.Appointments(0).Start)
    End Sub

    <Fact>
    Public Sub PrintPreviewHasOnePage()
        Dim controller As New PreviewPrintController()
        form.PrintDocument1.PrintController = controller
        form.PrintDocument1.Print()
        Dim page As PreviewPageInfo = Assert.Single(controller.GetPreviewPageInfo())
        ' The appointments' navy busy strips are drawn inside the page's frame.
        Using image As New Bitmap(page.Image)
            ' Only an exact ARGB match counts, so blended or lighter shades of navy don't satisfy
            ' the check.
            Assert.Contains(Enumerable.Range(0, image.Height).SelectMany(Function(y) Enumerable.Range(0, image.Width).Select(Function(x) image.GetPixel(x, y).ToArgb())), Function(argb) argb = Color.Navy.ToArgb())
        End Using
    End Sub

    ' Raises a control's own event method, as the mouse or a key would.
    Private Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        ' Looking the method up on Control finds the protected base method, while Invoke still
        ' dispatches to the calendar's override. This runs the handlers without a message loop.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Private Sub Mouse(ByVal what As String, ByVal p As Point)
        Raise(Cal, "OnMouse" & what, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
    End Sub

    Private Function Middle(ByVal app As Appointment) As Point
        Dim r As Rectangle = Cal.GetAppointmentRectangles(app, True)(0)
        ' Integer halving keeps the point inside the rectangle, so it hits the appointment and not
        ' its border.
        Return New Point(r.Left + r.Width \ 2, r.Top + r.Height \ 2)
    End Function

    Private Sub TypeAndEnter(ByVal text As String)
        ' Single throws unless exactly one edit box exists, so this also checks that the editor
        ' opened.
        Dim box As TextBox = Cal.Controls.OfType(Of TextBox)().Single()
        box.Text = text
        Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    ' The appointments as a restarted program reads them from the database.
    Private Function Stored() As List(Of String)
        ' A second form reads the database afresh, so the list shows what was really written, not
        ' the first form's memory. An entry looks like "Team meeting 14 09:30".
        Using restarted As New AccessDemoVB.MainForm()
            restarted.Show()
            Return restarted.cal.Appointments.Select(Function(a) a.Text & " " & a.Start.ToString("dd HH:mm")).ToList()
        End Using
    End Function

    <Fact>
    Public Sub DefaultMakesAnAppointmentOverTheSelectionAndStoresItsText()
        Cal.SelectedDateBegin = New Date(2009, 7, 15, 7, 0, 0)
        Cal.SelectedDateEnd = New Date(2009, 7, 15, 8, 30, 0)
        Raise(Cal, "OnDoubleClick", EventArgs.Empty)
        TypeAndEnter("Dentist")
        Assert.Contains("Dentist 15 07:00", Stored())
    End Sub

    <Fact>
    Public Sub DoubleClickOnAnAppointmentMakesOneOverTheClickedCell()
        Mouse("Down", Middle(Cal.Appointments(0)))
        Mouse("Up", Middle(Cal.Appointments(0)))
        Raise(Cal, "OnDoubleClick", EventArgs.Empty)
        TypeAndEnter("X")
        ' The middle of Team meeting, which starts at 9:00, lies in the 9:30 cell, so the new
        ' appointment starts there.
        Assert.Contains("X 14 09:30", Stored())
    End Sub

    <Fact>
    Public Sub MovingTypingAndTheDeleteKeyReachTheDatabase()
        Dim meeting As Appointment = Cal.Appointments(0)
        Mouse("Down", Middle(meeting))
        ' A 20-pixel drag moves the meeting one half hour, from 9:00 to 9:30. Releasing at the old
        ' point doesn't undo the move.
        Mouse("Move", Middle(meeting) + New Size(0, 20))
        Mouse("Up", Middle(meeting))
        Mouse("Down", Middle(Cal.Appointments(1)))
        ' The Delete key removes the clicked Customer visit, which is why it is missing from the
        ' expected list.
        Raise(Cal, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        ' An empty half hour on Friday at 11:30, then typing.
        Mouse("Down", Cal.GetAppointmentRectangles(Cal.Appointments(2), True)(0).Location + New Size(10, -60))
        Raise(Cal, "OnKeyPress", New KeyPressEventArgs("L"c))
        TypeAndEnter("Lunch")
        ' Lunch comes last because the new row is read back after the rows already stored.
        Assert.Equal(New String() {"Team meeting 14 09:30", "Code review 16 08:00", "Release planning 17 13:00", "Lunch 17 11:30"}, Stored())
    End Sub

    ' A left click with Ctrl held, as the window system sends it.
    Private Sub ControlClick(ByVal p As Point)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' These are the Win32 left button down and up messages. The 9 in wParam flags the left
        ' button plus Ctrl, and lParam packs y into the high word and x into the low.
        For Each msg As Integer In New Integer() {&H201, &H202}
            wndProc.Invoke(Cal, New Object() {Message.Create(Cal.Handle, msg, New IntPtr(&H9), New IntPtr(p.Y << 16 Or p.X))})
        Next
    End Sub

    <Fact>
    Public Sub DeleteMenuRemovesAllAppointmentsSelectedWithCtrlClick()
        Mouse("Down", Middle(Cal.Appointments(0)))
        Mouse("Up", Middle(Cal.Appointments(0)))
        ControlClick(Middle(Cal.Appointments(3)))
        ' The Ctrl-click adds Release planning to the selected Team meeting, so both are deleted.
        form.DeleteSelectedAppointmentToolStripMenuItem.PerformClick()
        Assert.Equal(New String() {"Customer visit 15 11:00", "Code review 16 08:00"}, Stored())
    End Sub

    <Fact>
    Public Sub ScrollingDownLetsAnAppointmentMoveToTheEvening()
        Cal.Controls.OfType(Of VScrollBar)().Single().Value = 12 * 60
        Dim planning As Point = Middle(Cal.Appointments(3))
        Mouse("Down", planning)
        ' Ten half-hour steps of 20 pixels move Release planning from 13:00 to 18:00, a cell
        ' reachable only after the scroll above.
        Mouse("Move", planning + New Size(0, 10 * 20))
        Mouse("Up", planning)
        Assert.Contains("Release planning 17 18:00", Stored())
    End Sub

    <Fact>
    Public Sub DoubleClickOnTheHoursWithNothingSelectedMakesNothing()
        ' The form was just loaded, so nothing is selected when the hours column is clicked.
        Mouse("Down", New Point(10, 100))
        Raise(Cal, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(4, Cal.Appointments.Count)
    End Sub

    <Fact>
    Public Sub DatabaseOneFolderUpIsFound()
        Dim beside As String = Path.Combine(AppContext.BaseDirectory, "Appointments.mdb")
        Dim above As String = Path.Combine(AppContext.BaseDirectory, "..", "Appointments.mdb")
        ' With no file beside the binary, the restarted form must find the database in the parent
        ' folder. The Finally removes that copy whether or not the assertion passes.
        File.Move(beside, above)
        Try
            Assert.Equal(4, Stored().Count)
        Finally
            File.Delete(above)
        End Try
    End Sub
End Class
