Imports Stubs.SchedulerService
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test, so every test gets its own _clinic. Its saves start
''' from an empty schedule even though the service keeps data across tests.
''' </summary>
<Collection("Shell")>
Public Class MasterScheduleTests

    Private ReadOnly _shell As Shell
    Private ReadOnly _clinic As Guid = Guid.NewGuid()

    Public Sub New(ByVal shell As Shell)
        _shell = shell
    End Sub

    ''' <summary>
    ''' Each day is midnight UTC on the 10th of the month in 2027. Day(1) therefore lies inside a 1
    ''' to 31 January range and Day(2) does not.
    ''' </summary>
    Private Shared Function Day(ByVal month As Integer) As MasterSchedule
        Return New MasterSchedule With {.Id = Guid.NewGuid(), .MasterScheduleDt = New DateTimeOffset(2027, month, 10, 0, 0, 0, TimeSpan.Zero)}
    End Function

    Private Shared Function AppointmentIn(ByVal month As Integer) As Appointment
        Dim start As New DateTimeOffset(2027, month, 10, 9, 0, 0, TimeSpan.Zero)
        Return New Appointment With {.ID = Guid.NewGuid(), .StartTime = start, .EndTime = start.AddHours(1)}
    End Function

    <Fact>
    Public Sub ReadsAClinicsMasterSchedule()
        Dim january = Day(1)
        _shell.Service.SaveMasterScheduleByClinicID(_clinic, New MasterScheduleDataSetEntity With {.SessionID = Guid.NewGuid(), .MasterScheduleList = {january}})

        Dim read = Shell.ProxyOf(Shell.Start()).GetSchedulerMasterScheduleByClinicID(_clinic)

        Assert.Equal(january.Id, Assert.Single(read.MasterScheduleList).Id)
    End Sub

    <Fact>
    Public Sub ReadsTheMasterScheduleForADateRange()
        Dim january = Day(1), february = Day(2), inJanuary = AppointmentIn(1), inFebruary = AppointmentIn(2)
        _shell.Service.SaveMasterScheduleByClinicID(_clinic, New MasterScheduleDataSetEntity With {
            .SessionID = Guid.NewGuid(), .MasterScheduleList = {january, february}, .AppointmentList = {inJanuary, inFebruary}})

        ' The service keeps a day or appointment when its date part falls from 1 January through
        ' 31 January. The 10 January items pass and the 10 February items fail, leaving one of
        ' each.
        Dim read = Shell.ProxyOf(Shell.Start()).GetSchedulerMasterScheduleByClinicIDAndDateRange(_clinic, #1/1/2027#, #1/31/2027#)

        Assert.Equal(january.Id, Assert.Single(read.MasterScheduleList).Id)
        Assert.Equal(inJanuary.ID, Assert.Single(read.AppointmentList).ID)
    End Sub

    <Fact>
    Public Sub AServiceFaultReachesTheCallerWithItsMessagesAndErrorID()
        Dim proxy = Shell.ProxyOf(Shell.Start())

        ' A start after the end makes the service fault with InvalidDateRangeErrorId.
        ' Assert.Throws of Exception passes only for that exact type, not a subclass.
        Dim fault = Assert.Throws(Of Exception)(Sub() proxy.GetSchedulerMasterScheduleByClinicIDAndDateRange(_clinic, #1/31/2027#, #1/1/2027#))

        ' The expected Message is the fault's reason, then a CRLF, then its detail message.
        Assert.Matches("^The date range is not valid\r\nStartDate .+ is after EndDate .+\.$", fault.Message)
        Assert.Equal(SystemAdminSchedulerService.InvalidDateRangeErrorId, CInt(fault.Data("ErrorID")))
    End Sub

    <Fact>
    Public Sub SavesAClinicsMasterSchedule()
        Dim january = Day(1)
        Dim resource As New ScheduleResource With {.ID = Guid.NewGuid(), .DisplayText = "Room 1"}

        Dim saved = Shell.ProxyOf(Shell.Start()).SaveMasterScheduleByClinicID(_clinic, New MasterScheduleDataSetEntity With {.MasterScheduleList = {january}, .ScheduleResourceList = {resource}})

        Assert.Equal(january.Id, Assert.Single(saved.MasterScheduleList).Id)
        ' This reads straight from the service with any non-empty session, to see that the save
        ' was kept and not only echoed back.
        Dim held = _shell.Service.GetSchedulerMasterScheduleByClinicID(Guid.NewGuid(), _clinic)
        Assert.Equal(january.Id, Assert.Single(held.MasterScheduleList).Id)
        Assert.Equal("Room 1", Assert.Single(held.ScheduleResourceList).DisplayText)
    End Sub

    <Fact>
    Public Sub SavesTheMasterScheduleForADateRange()
        Dim january = Day(1), february = Day(2)

        ' The proxy takes the entity before the dates, while the service takes it last.
        Dim saved = Shell.ProxyOf(Shell.Start()).SaveMasterScheduleByClinicIDAndDateRange(
            _clinic, New MasterScheduleDataSetEntity With {.MasterScheduleList = {january, february}}, #1/1/2027#, #1/31/2027#)

        ' Both days are stored, but the reply is filtered to the range. Only January comes back
        ' while both are held, as the count below checks.
        Assert.Equal(january.Id, Assert.Single(saved.MasterScheduleList).Id)
        Assert.Equal(2, _shell.Service.GetSchedulerMasterScheduleByClinicID(Guid.NewGuid(), _clinic).MasterScheduleList.Length)
    End Sub

End Class
