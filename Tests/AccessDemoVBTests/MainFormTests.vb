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
End Class
