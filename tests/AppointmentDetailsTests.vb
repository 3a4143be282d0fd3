Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports Xunit

''' <summary>
''' The WIC appointment durations and the processing standards: one list each for every clinic.
''' </summary>
<Collection("Shell")>
Public Class AppointmentDetailsTests

    Private ReadOnly _shell As Shell

    Public Sub New(ByVal shell As Shell)
        _shell = shell
    End Sub

    <Fact>
    Public Sub ReadsTheAppointmentDurations()
        Dim duration As New AppointmentDuration With {.ID = Guid.NewGuid(), .ExpectedDurationCd = "30"}
        ' The item is saved straight into the service, which faults on an empty session, so any
        ' non-empty GUID is given as SessionID.
        _shell.Service.SaveWICAppointmentDetails(New WICAppointmentDetailsDataSetEntity With {.SessionID = Guid.NewGuid(), .AppointmentDurationList = {duration}})

        ' The read goes through the shell's proxy, whose call takes no session argument.
        Dim read = Shell.ProxyOf(Shell.Start()).GetWICAppointmentDetails()

        Assert.Equal("30", read.AppointmentDurationList.Single(Function(d) d.ID = duration.ID).ExpectedDurationCd)
    End Sub

    <Fact>
    Public Sub SavesTheAppointmentDurations()
        Dim duration As New AppointmentDuration With {.ID = Guid.NewGuid()}

        ' The item is saved through the proxy and then checked straight on the service. The entity
        ' carries no SessionID of its own.
        Shell.ProxyOf(Shell.Start()).SaveWICAppointmentDetails(New WICAppointmentDetailsDataSetEntity With {.AppointmentDurationList = {duration}})

        Assert.Contains(_shell.Service.GetWICAppointmentDetails(Guid.NewGuid()).AppointmentDurationList, Function(d) d.ID = duration.ID)
    End Sub

    <Fact>
    Public Sub ReadsTheProcessingStandards()
        Dim standard As New ProcessingStandard With {.ID = Guid.NewGuid(), .EffectiveDt = New DateTimeOffset(2027, 1, 1, 0, 0, 0, TimeSpan.Zero)}
        _shell.Service.SaveProcessingStandards(New ProcessingStandardsDataSetEntity With {.SessionID = Guid.NewGuid(), .ProcessingStandardList = {standard}})

        Dim read = Shell.ProxyOf(Shell.Start()).GetProcessingStandards()

        ' Comparing EffectiveDt checks that the DateTimeOffset keeps its value on the way through
        ' the proxy.
        Assert.Equal(standard.EffectiveDt, read.ProcessingStandardList.Single(Function(s) s.ID = standard.ID).EffectiveDt)
    End Sub

    <Fact>
    Public Sub SavesTheProcessingStandards()
        Dim standard As New ProcessingStandard With {.ID = Guid.NewGuid()}

        Shell.ProxyOf(Shell.Start()).SaveProcessingStandards(New ProcessingStandardsDataSetEntity With {.ProcessingStandardList = {standard}})

        ' Any non-empty session is accepted, so a new GUID reads what was saved.
        Assert.Contains(_shell.Service.GetProcessingStandards(Guid.NewGuid()).ProcessingStandardList, Function(s) s.ID = standard.ID)
    End Sub

End Class
