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
    Private ReadOnly _addresses As New Dictionary(Of String, Uri)()
    Private ReadOnly _hosts As New Dictionary(Of String, ServiceHost)()

    Public Sub New()
        Dim client = CType(ConfigurationManager.GetSection("system.serviceModel/client"), ClientSection)
        For Each endpoint As ChannelEndpointElement In client.Endpoints
            _services.Add(endpoint.Name, New SystemAdminSchedulerService())
            _addresses.Add(endpoint.Name, endpoint.Address)
            Host(endpoint.Name)
        Next
    End Sub

    ''' <summary>
    ''' Hosts the endpoint's stand-in service on its address, unless it is hosted already.
    ''' </summary>
    Public Sub Host(ByVal endpointName As String)
        If _hosts.ContainsKey(endpointName) Then Return
        Dim serviceHost As New ServiceHost(_services(endpointName), _addresses(endpointName))
        serviceHost.AddServiceEndpoint(GetType(ISystemAdminSchedulerService), New BasicHttpBinding(), "")
        serviceHost.Open()
        _hosts.Add(endpointName, serviceHost)
    End Sub

    ''' <summary>
    ''' Frees the endpoint's port until Host is called again.
    ''' </summary>
    Public Sub Unhost(ByVal endpointName As String)
        _hosts(endpointName).Close()
        _hosts.Remove(endpointName)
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
        For Each host As ServiceHost In _hosts.Values
            host.Close()
        Next
    End Sub

End Class

<CollectionDefinition("Shell")>
Public Class ShellCollection
    Implements ICollectionFixture(Of Shell)
End Class
