' The shell's part and no more: a root WorkItem, "Connected" from App.config, the sign-in stand-in,
' the module loaded, then one read through the proxy that the module registers.
Imports System.Configuration
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports Stubs.SignIn
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SystemAdminSchedulerProxyService

Namespace Example.Shell

    Module Program

        Function Main(ByVal args As String()) As Integer
            ' Exactly one argument, the clinic ID, is taken. Otherwise usage goes to standard
            ' error and the exit code is 2. New Guid below throws if that argument is not in a
            ' GUID format.
            If args.Length <> 1 Then
                Console.Error.WriteLine("usage: Shell.exe <clinic ID>")
                Return 2
            End If
            Dim root As New WorkItem()
            root.Items.Add(CBool(ConfigurationManager.AppSettings("Connected")), "Connected")
            ' AddNew sets the service's ServiceDependency WorkItem property to root. Authenticate
            ' can therefore store a new "SessionID" in root's items before the module loads.
            root.Services.AddNew(Of AuthenticationService, IAuthenticationService)().Authenticate()
            Call New ModuleInitializer(root).Load()

            ' With True, Get throws InvalidOperationException when nothing is registered as the
            ' interface, rather than returning Nothing.
            Dim proxy As ISystemAdminSchedulerProxyService = root.Services.Get(Of ISystemAdminSchedulerProxyService)(True)
            Dim schedule As MasterScheduleDataSetEntity = proxy.GetSchedulerMasterScheduleByClinicID(New Guid(args(0)))

            Console.WriteLine("Master schedule of clinic {0}:", args(0))
            ' A Nothing list becomes an empty array, so that section prints nothing.
            For Each day As MasterSchedule In If(schedule.MasterScheduleList, {})
                Console.WriteLine("  day {0} {1:d} {2} {3}", day.Id, day.MasterScheduleDt, day.HolidayName, day.ClosedReason)
            Next
            For Each appointment As Appointment In If(schedule.AppointmentList, {})
                Console.WriteLine("  appointment {0} {1:g} to {2:t} {3}", appointment.ID, appointment.StartTime, appointment.EndTime, appointment.Subject)
            Next
            For Each resource As ScheduleResource In If(schedule.ScheduleResourceList, {})
                Console.WriteLine("  resource {0} {1}", resource.ID, resource.DisplayText)
            Next
            Return 0
        End Function

    End Module

End Namespace
