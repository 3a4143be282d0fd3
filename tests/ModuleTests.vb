Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.SystemAdminSchedulerProxyService
Imports Xunit

Public Class ModuleTests

    <Fact>
    Public Sub LoadRegistersTheProxyUnderItsInterface()
        Dim root As New WorkItem()
        root.Items.Add(True, "Connected")

        Call New ModuleInitializer(root).Load()

        Assert.IsType(Of SystemAdminSchedulerProxyService)(root.Services.Get(Of ISystemAdminSchedulerProxyService)(True))
    End Sub

End Class
