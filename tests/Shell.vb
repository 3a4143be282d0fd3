Imports System.Configuration
Imports System.ServiceModel
Imports System.ServiceModel.Configuration
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports Stubs.SchedulerService
Imports Stubs.SignIn
Imports TALMEBEX.SystemAdminSchedulerProxyService
Imports Xunit

''' <summary>
''' Hosts a stand-in scheduler service on each client endpoint of App.config, for every test in
''' the "Shell" collection.
''' </summary>
Public Class Shell
    Implements IDisposable

    Private ReadOnly _services As New Dictionary(Of String, SystemAdminSchedulerService)()
    Private ReadOnly _hosts As New List(Of ServiceHost)()

    Public Sub New()
        Dim client = CType(ConfigurationManager.GetSection("system.serviceModel/client"), ClientSection)
        For Each endpoint As ChannelEndpointElement In client.Endpoints
            Dim service As New SystemAdminSchedulerService()
            Dim host As New ServiceHost(service, endpoint.Address)
            host.AddServiceEndpoint(GetType(ISystemAdminSchedulerService), New BasicHttpBinding(), "")
            host.Open()
            _services.Add(endpoint.Name, service)
            _hosts.Add(host)
        Next
    End Sub

    ''' <summary>
    ''' The service behind the endpoint that "Connected" True picks.
    ''' </summary>
    Public ReadOnly Property Service() As SystemAdminSchedulerService
        Get
            Return _services("SystemAdminSchedulerServiceEndPoint")
        End Get
    End Property

    Public ReadOnly Property LocalService() As SystemAdminSchedulerService
        Get
            Return _services("SystemAdminSchedulerServiceLocalEndPoint")
        End Get
    End Property

    ''' <summary>
    ''' Does what the shell does: a root WorkItem with "Connected", the sign-in service (signed in
    ''' unless told otherwise) and the module loaded.
    ''' </summary>
    Public Shared Function Start(Optional ByVal connected As Boolean = True, Optional ByVal signedIn As Boolean = True) As WorkItem
        Dim root As New WorkItem()
        root.Items.Add(connected, "Connected")
        Dim signIn = root.Services.AddNew(Of AuthenticationService, IAuthenticationService)()
        If signedIn Then signIn.Authenticate()
        Call New ModuleInitializer(root).Load()
        Return root
    End Function

    Public Shared Function ProxyOf(ByVal root As WorkItem) As ISystemAdminSchedulerProxyService
        Return root.Services.Get(Of ISystemAdminSchedulerProxyService)(True)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each host As ServiceHost In _hosts
            host.Close()
        Next
    End Sub

End Class

<CollectionDefinition("Shell")>
Public Class ShellCollection
    Implements ICollectionFixture(Of Shell)
End Class
