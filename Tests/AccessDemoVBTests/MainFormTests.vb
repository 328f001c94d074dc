Imports System.Drawing.Printing
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports PrivoTra.Calendars
Imports Xunit

Public Class MainFormTests
    Implements IDisposable

    Private ReadOnly form As AccessDemoVB.MainForm

    Public Sub New()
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
            Assert.Contains(Enumerable.Range(0, image.Height).SelectMany(Function(y) Enumerable.Range(0, image.Width).Select(Function(x) image.GetPixel(x, y).ToArgb())), Function(argb) argb = Color.Navy.ToArgb())
        End Using
    End Sub
End Class
