'========================================================================================
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder


Namespace TALMEBEX.SystemAdminSchedulerProxyService

'========================================================================================

Public Class ModuleInitializer
    Inherits ModuleInit

    ''' <summary>
    ''' The root WorkItem is supplied by the builder through the constructor. AddServices registers
    ''' into its service collection, so the proxy service is reachable from work items below the
    ''' root.
    ''' </summary>
    Private _rootWorkItem As WorkItem

    '****************************************************************************************************
    ' Constructors
    '****************************************************************************************************

    <InjectionConstructor()> _
    Public Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)
        _rootWorkItem = rootWorkItem
    End Sub

    Public Overrides Sub Load()
        MyBase.Load()

    End Sub

    'This uses the ObjectBuilder to instanciate all we need. This is necessary!
    'http://lab.gotdotnet.com/CompositeWPF/WorkItem61.aspx
    Public Overrides Sub AddServices()
        ' AddNew builds the service through ObjectBuilder, which injects its own dependencies, and
        ' registers it under the interface type. Consumers must therefore ask for
        ' ISystemAdminSchedulerProxyService, not the concrete class.
        _rootWorkItem.Services.AddNew(Of SystemAdminSchedulerProxyService, ISystemAdminSchedulerProxyService)()
        MyBase.AddServices()
    End Sub

End Class
End Namespace
