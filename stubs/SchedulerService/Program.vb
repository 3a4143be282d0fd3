' Starts the stand-in scheduler service on the address in App.config and runs until stopped.
Imports System.ServiceModel
Imports System.ServiceModel.Description

Namespace Stubs.SchedulerService

    Module Program

        Sub Main()
            Dim host As New ServiceHost(New SystemAdminSchedulerService())
            host.Open()
            For Each endpoint As ServiceEndpoint In host.Description.Endpoints
                Console.WriteLine("Scheduler service stand-in listening on " & endpoint.Address.ToString())
            Next
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub

    End Module

End Namespace
