Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports Xunit

<Collection("Shell")>
Public Class TemplateTests

    Private ReadOnly _shell As Shell
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own clinic and cannot see
    ''' templates held by another test on the shared service.
    ''' </summary>
    Private ReadOnly _clinic As Guid = Guid.NewGuid()

    Public Sub New(ByVal shell As Shell)
        _shell = shell
    End Sub

    Private Sub Hold(ByVal ParamArray templates As TemplateSchedule())
        _shell.Service.SaveTemplateByClinicID(_clinic, New TemplateDataSetEntity With {.SessionID = Guid.NewGuid(), .TemplateScheduleList = templates})
    End Sub

    <Fact>
    Public Sub ReadsAClinicsTemplates()
        Hold(New TemplateSchedule With {.Id = Guid.NewGuid(), .Name = "Weekday"})

        Dim read = Shell.ProxyOf(Shell.Start()).GetSchedulerTemplatesByClinicID(_clinic)

        Assert.Equal("Weekday", Assert.Single(read.TemplateScheduleList).Name)
    End Sub

    <Fact>
    Public Sub ReadsOneTemplateByItsID()
        Dim weekday As New TemplateSchedule With {.Id = Guid.NewGuid(), .Name = "Weekday"}
        ' Two templates are held, so the single result proves the read filters by template Id and
        ' not by clinic.
        Hold(weekday, New TemplateSchedule With {.Id = Guid.NewGuid(), .Name = "Weekend"})

        Dim read = Shell.ProxyOf(Shell.Start()).GetSchedulerTemplateByTemplateID(weekday.Id)

        Assert.Equal(weekday.Id, Assert.Single(read.TemplateScheduleList).Id)
    End Sub

    <Fact>
    Public Sub SavesAClinicsTemplates()
        Dim weekday As New TemplateSchedule With {.Id = Guid.NewGuid(), .Name = "Weekday"}

        ' The entity carries no SessionID, so the session comes from Start signing in.
        Shell.ProxyOf(Shell.Start()).SaveTemplateByClinicID(_clinic, New TemplateDataSetEntity With {.TemplateScheduleList = {weekday}})

        Dim heldNow = _shell.Service.GetSchedulerTemplatesByClinicID(Guid.NewGuid(), _clinic)
        Assert.Equal(weekday.Id, Assert.Single(heldNow.TemplateScheduleList).Id)
    End Sub

    <Fact>
    Public Sub SavesOneTemplateByItsID()
        Dim id As Guid = Guid.NewGuid()
        Hold(New TemplateSchedule With {.Id = id, .Name = "Weekday"})
        Dim renamed As New TemplateSchedule With {.Id = id, .Name = "Short weekday"}

        Shell.ProxyOf(Shell.Start()).SaveTemplateByTemplateID(id, New TemplateDataSetEntity With {.TemplateScheduleList = {renamed}})

        Dim heldNow = _shell.Service.GetSchedulerTemplatesByClinicID(Guid.NewGuid(), _clinic)
        Assert.Equal("Short weekday", Assert.Single(heldNow.TemplateScheduleList).Name)
    End Sub

End Class
