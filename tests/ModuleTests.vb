Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SystemAdminSchedulerProxyService
Imports Xunit

<Collection("Shell")>
Public Class ModuleTests

    Private ReadOnly _shell As Shell

    ''' <summary>
    ''' xUnit passes in the collection's single Shell, so data saved through _shell.Service or
    ''' _shell.LocalService is what every proxy started in a test reads back.
    ''' </summary>
    Public Sub New(ByVal shell As Shell)
        _shell = shell
    End Sub

    <Fact>
    Public Sub LoadRegistersTheProxyUnderItsInterface()
        Dim root As New WorkItem()
        ' "Connected" is added before Load, the same order Shell.Start uses, but no sign-in
        ' service is registered here.
        root.Items.Add(True, "Connected")

        Call New ModuleInitializer(root).Load()

        ' Passing True to Get makes a missing registration fail at the lookup instead of returning
        ' Nothing.
        Assert.IsType(Of SystemAdminSchedulerProxyService)(root.Services.Get(Of ISystemAdminSchedulerProxyService)(True))
    End Sub

    <Fact>
    Public Sub ConnectedPicksTheServiceEndpointAndOtherwiseTheLocalOne()
        Dim clinic As Guid = Guid.NewGuid()
        ' The two endpoints hold different schedules under the same clinic, so the single Id that
        ' comes back shows which endpoint answered.
        Dim onService = {New MasterSchedule With {.Id = Guid.NewGuid()}}
        Dim onLocal = {New MasterSchedule With {.Id = Guid.NewGuid()}}
        _shell.Service.SaveMasterScheduleByClinicID(clinic, New MasterScheduleDataSetEntity With {.SessionID = Guid.NewGuid(), .MasterScheduleList = onService})
        _shell.LocalService.SaveMasterScheduleByClinicID(clinic, New MasterScheduleDataSetEntity With {.SessionID = Guid.NewGuid(), .MasterScheduleList = onLocal})

        Dim connected = Shell.ProxyOf(Shell.Start(connected:=True)).GetSchedulerMasterScheduleByClinicID(clinic)
        Dim local = Shell.ProxyOf(Shell.Start(connected:=False)).GetSchedulerMasterScheduleByClinicID(clinic)

        Assert.Equal(onService(0).Id, Assert.Single(connected.MasterScheduleList).Id)
        Assert.Equal(onLocal(0).Id, Assert.Single(local.MasterScheduleList).Id)
    End Sub

    <Fact>
    Public Sub AnExpiredSessionSignsInAgainAndRepeatsTheCall()
        Dim clinic As Guid = Guid.NewGuid()
        Dim day As New MasterSchedule With {.Id = Guid.NewGuid()}
        _shell.Service.SaveMasterScheduleByClinicID(clinic, New MasterScheduleDataSetEntity With {.SessionID = Guid.NewGuid(), .MasterScheduleList = {day}})
        ' signedIn:=False skips Authenticate, so the proxy's first call runs without a valid
        ' session.
        Dim root As WorkItem = Shell.Start(signedIn:=False)

        Dim read = Shell.ProxyOf(root).GetSchedulerMasterScheduleByClinicID(clinic)

        Assert.Equal(day.Id, Assert.Single(read.MasterScheduleList).Id)
        ' A non-empty "SessionID" on the root shows that the proxy signed in before repeating the
        ' call.
        Assert.NotEqual(Guid.Empty, root.Items.Get(Of Guid)("SessionID"))
    End Sub

    <Fact>
    Public Sub AnExpiredSessionOnASaveStampsTheNewSessionOnTheEntity()
        Dim root As WorkItem = Shell.Start(signedIn:=False)
        Dim entity As New WICAppointmentDetailsDataSetEntity With {.AppointmentDurationList = {New AppointmentDuration With {.ID = Guid.NewGuid()}}}

        Dim saved = Shell.ProxyOf(root).SaveWICAppointmentDetails(entity)

        Assert.Equal(root.Items.Get(Of Guid)("SessionID"), entity.SessionID)
        Assert.Contains(saved.AppointmentDurationList, Function(d) d.ID = entity.AppointmentDurationList(0).ID)
    End Sub

End Class
