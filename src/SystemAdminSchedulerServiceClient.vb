' Exposes the scheduler administration service operations as ordinary method calls on a client
' object. Each method passes its arguments unchanged to the channel that ClientBase builds for the
' ISystemAdminSchedulerService contract. It returns whatever the service replies, with no local
' checks, caching or conversion. Read operations take a session identifier and return data-set
' entities. Save operations take a clinic or template identifier and an entity, and return an
' entity from the reply. The constructor chosen decides where the endpoint, binding and address
' come from, and ClientBase opens the channel on first use if it is not already open.
Option Strict On
Option Explicit On


''' <summary>
''' Faults and transport errors from the service reach the caller as exceptions thrown by these
''' methods. Once the client is faulted it cannot make further calls, so a new instance is needed.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class SystemAdminSchedulerServiceClient
    Inherits Global.System.ServiceModel.ClientBase(Of ISystemAdminSchedulerService)
    Implements ISystemAdminSchedulerService

    ''' <summary>
    ''' Uses the endpoint for this contract from the application configuration, and throws if none
    ''' is configured or more than one is.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Selects the configured endpoint with this name and keeps its binding and address.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Uses the same named endpoint, but this address string replaces the configured one, and the
    ''' string must parse as an absolute URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Same as the previous constructor, but takes a prebuilt EndpointAddress, which can also carry
    ''' identity and headers.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As Global.System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Needs no configuration at all, because the caller supplies both the binding and the address
    ''' in code.
    ''' </summary>
    Public Sub New(ByVal binding As Global.System.ServiceModel.Channels.Binding, ByVal remoteAddress As Global.System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' Channel is typed as the contract interface, so each call here is a remote request and the
    ''' result is a new object deserialized from the reply.
    ''' </summary>
    Public Function GetSchedulerMasterScheduleByClinicID(ByVal sessionId As System.Guid, ByVal ClinicID As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerMasterScheduleByClinicID
        Return MyBase.Channel.GetSchedulerMasterScheduleByClinicID(sessionId, ClinicID)
    End Function

    ''' <summary>
    ''' No order check is made here, so a StartDate later than EndDate is still sent as given.
    ''' </summary>
    Public Function GetSchedulerMasterScheduleByClinicIDAndDateRange(ByVal sessionId As System.Guid, ByVal ClinicID As System.Guid, ByVal StartDate As Date, ByVal EndDate As Date) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerMasterScheduleByClinicIDAndDateRange
        Return MyBase.Channel.GetSchedulerMasterScheduleByClinicIDAndDateRange(sessionId, ClinicID, StartDate, EndDate)
    End Function

    Public Function GetSchedulerTemplatesByClinicID(ByVal sessionId As System.Guid, ByVal ClinicID As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerTemplatesByClinicID

        Return MyBase.Channel.GetSchedulerTemplatesByClinicID(sessionId, ClinicID)
    End Function

    Public Function GetSchedulerTemplateByTemplateID(ByVal sessionId As System.Guid, ByVal TemplateID As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerTemplateByTemplateID
        Return MyBase.Channel.GetSchedulerTemplateByTemplateID(sessionId, TemplateID)
    End Function

    Public Function GetWICAppointmentDetails(ByVal sessionId As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.WICAppointmentDetailsDataSetEntity Implements ISystemAdminSchedulerService.GetWICAppointmentDetails
        Return MyBase.Channel.GetWICAppointmentDetails(sessionId)
    End Function

    Public Function GetProcessingStandards(ByVal sessionId As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandardsDataSetEntity Implements ISystemAdminSchedulerService.GetProcessingStandards
        Return MyBase.Channel.GetProcessingStandards(sessionId)
    End Function

    ''' <summary>
    ''' Save operations carry no session identifier, unlike the Get operations. The entity is
    ''' serialized into the request, so any change the service makes appears only in the returned
    ''' object and not in the argument.
    ''' </summary>
    Public Function SaveMasterScheduleByClinicID(ByVal ClinicID As System.Guid, ByVal entity As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.SaveMasterScheduleByClinicID
        Return MyBase.Channel.SaveMasterScheduleByClinicID(ClinicID, entity)
    End Function

    ''' <summary>
    ''' The dates pass through unchecked, as in the matching Get method.
    ''' </summary>
    Public Function SaveMasterScheduleByClinicIDAndDateRange(ByVal ClinicID As System.Guid, ByVal StartDate As Date, ByVal EndDate As Date, ByVal entity As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.SaveMasterScheduleByClinicIDAndDateRange
        Return MyBase.Channel.SaveMasterScheduleByClinicIDAndDateRange(ClinicID, StartDate, EndDate, entity)
    End Function

    Public Function SaveTemplateByClinicID(ByVal ClinicID As System.Guid, ByVal entity As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerService.SaveTemplateByClinicID
        Return MyBase.Channel.SaveTemplateByClinicID(ClinicID, entity)
    End Function

    Public Function SaveTemplateByTemplateID(ByVal templateID As System.Guid, ByVal entity As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerService.SaveTemplateByTemplateID
        Return MyBase.Channel.SaveTemplateByTemplateID(templateID, entity)
    End Function

    ''' <summary>
    ''' Sends the entity alone, with no clinic or template key.
    ''' </summary>
    Public Function SaveWICAppointmentDetails(ByVal entity As TALMEBEX.Services.SystemAdministration.BusinessObjects.WICAppointmentDetailsDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.WICAppointmentDetailsDataSetEntity Implements ISystemAdminSchedulerService.SaveWICAppointmentDetails
        Return MyBase.Channel.SaveWICAppointmentDetails(entity)
    End Function

    Public Function SaveProcessingStandards(ByVal entity As TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandardsDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandardsDataSetEntity Implements ISystemAdminSchedulerService.SaveProcessingStandards
        Return MyBase.Channel.SaveProcessingStandards(entity)
    End Function
End Class
