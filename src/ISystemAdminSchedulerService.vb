' Declares the WCF service contract a client channel uses to read and save scheduler data: master
' schedules and templates keyed by clinic or template Guid, plus WIC appointment details and
' processing standards. Each operation exchanges one whole data set entity, and each Save returns
' an entity of the same type it was given. All six Get operations take a session Guid as their
' first parameter, while none of the six Save operations takes one. Every operation declares
' TALMEBEXServiceException as its typed fault, so its Action, Name and Namespace strings must stay
' in step with the service side.
Imports System.ServiceModel
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects

''' <summary>
''' ConfigurationName is the contract name that a client endpoint in configuration must give to bind
''' to this interface, so changing this string breaks that lookup even if the interface name stays
''' the same. The contract Name and Namespace are left at their defaults, which is why every Action
''' below shares one prefix followed by the interface name.
''' </summary>
<System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ISystemAdminSchedulerService"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Interface ISystemAdminSchedulerService
    
    ''' <summary>
    ''' Each Action is the joined split literals. For example, "...ByClinicI" &amp; "D" becomes
    ''' ".../GetSchedulerMasterScheduleByClinicID". It must equal the service's action exactly, or
    ''' the call is not dispatched. The fault Action, Name and Namespace must match too, or
    ''' TALMEBEXServiceException does not arrive as FaultException(Of TALMEBEXServiceException).
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerMasterScheduleByClinicI"& _ 
        "D", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerMasterScheduleByClinicI"& _ 
        "DResponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerMasterScheduleByClini"& _ 
        "cIDMPSCServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function GetSchedulerMasterScheduleByClinicID(sessionId As System.Guid, ClinicID As System.Guid) As MasterScheduleDataSetEntity
    
    ''' <summary>
    ''' Same shape as the clinic read above, with StartDate and EndDate following ClinicID; the
    ''' joined Action ends in GetSchedulerMasterScheduleByClinicIDAndDateRange and the ReplyAction
    ''' appends Response to that. Whether the dates are inclusive, and what happens when EndDate
    ''' precedes StartDate, is decided by the service, not by this contract.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerMasterScheduleByClinicI"& _ 
        "DAndDateRange", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerMasterScheduleByClinicI"& _ 
        "DAndDateRangeResponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerMasterScheduleByClini"& _ 
        "cIDAndDateRangeTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function GetSchedulerMasterScheduleByClinicIDAndDateRange(sessionId As System.Guid, ClinicID As System.Guid, StartDate As System.DateTime, EndDate As System.DateTime) As MasterScheduleDataSetEntity
    
    ''' <summary>
    ''' Only the ReplyAction is split here: "...ByClinicI" &amp; "DResponse" joins to
    ''' "...GetSchedulerTemplatesByClinicIDResponse", which is the Action plus "Response", the
    ''' pattern every operation in this contract follows.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerTemplatesByClinicID", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerTemplatesByClinicI"& _ 
        "DResponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerTemplatesByClinicIDMPS"& _ 
        "CServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function GetSchedulerTemplatesByClinicID(sessionId As System.Guid, ClinicID As System.Guid) As TemplateDataSetEntity
    
    ''' <summary>
    ''' Returns the same TemplateDataSetEntity type as the clinic-wide template read, so one
    ''' container type carries both a single template and a clinic's set of templates.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerTemplateByTemplateID", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerTemplateByTemplateI"& _ 
        "DResponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/GetSchedulerTemplateByTemplateIDMPS"& _ 
        "CServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function GetSchedulerTemplateByTemplateID(sessionId As System.Guid, TemplateID As System.Guid) As TemplateDataSetEntity
    
    ''' <summary>
    ''' Takes no key beyond the session Guid, so this read is not scoped by clinic or template in
    ''' the contract. The fault Action joins to "GetWICAppointmentDetails" followed by
    ''' "MPSCServiceExceptionFault".
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/GetWICAppointmentDetails", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/GetWICAppointmentDetailsResp"& _ 
        "onse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/GetWICAppointmentDetailsMPSCS"& _ 
        "erviceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function GetWICAppointmentDetails(sessionId As System.Guid) As WICAppointmentDetailsDataSetEntity
    
    ''' <summary>
    ''' Like the WIC read, only the session Guid is passed. Here the fault Action joins to
    ''' "GetProcessingStandards" followed by "TALMEBEXServiceExceptionFault", and the client side
    ''' must use exactly that string.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/GetProcessingStandards", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/GetProcessingStandardsRes"& _ 
        "ponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/GetProcessingStandardsTALMEBEX"& _ 
        "ServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function GetProcessingStandards(sessionId As System.Guid) As ProcessingStandardsDataSetEntity
    
    ''' <summary>
    ''' No session Guid is passed to any Save. The returned entity is a separately deserialized
    ''' object, not the instance sent, so any change the service makes is visible only through the
    ''' return value.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveMasterScheduleByClinicID", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/SaveMasterScheduleByClinic"& _ 
        "IDResponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveMasterScheduleByClinicIDMPS"& _ 
        "CServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function SaveMasterScheduleByClinicID(ClinicID As System.Guid, entity As MasterScheduleDataSetEntity) As MasterScheduleDataSetEntity
    
    ''' <summary>
    ''' Parameter names become the element names in the request message, so renaming ClinicID,
    ''' StartDate, EndDate or entity here changes what the service receives, even though the types
    ''' stay the same.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveMasterScheduleByClinicIDAndDateR"& _ 
        "ange", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/SaveMasterScheduleByClinicIDAndDateR"& _ 
        "angeResponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveMasterScheduleByClinicIDAndDateR"& _ 
        "angeTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function SaveMasterScheduleByClinicIDAndDateRange(ClinicID As System.Guid, StartDate As System.DateTime, EndDate As System.DateTime, entity As MasterScheduleDataSetEntity) As MasterScheduleDataSetEntity
    
    ''' <summary>
    ''' Saves a template set for a clinic; the caller passes the same TemplateDataSetEntity type
    ''' that the clinic template read returns.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveTemplateByClinicID", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/SaveTemplateByClinicIDResp"& _ 
        "onse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveTemplateByClinicIDMPSCS"& _ 
        "erviceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function SaveTemplateByClinicID(ClinicID As System.Guid, entity As TemplateDataSetEntity) As TemplateDataSetEntity
    
    ''' <summary>
    ''' The parameter is named templateID, with lower-case t, unlike TemplateID in the read above;
    ''' because message element names are case-sensitive, this spelling must match the service's own
    ''' parameter name.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveTemplateByTemplateID", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/SaveTemplateByTemplateIDRe"& _ 
        "sponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveTemplateByTemplateIDMPSC"& _ 
        "ServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function SaveTemplateByTemplateID(templateID As System.Guid, entity As TemplateDataSetEntity) As TemplateDataSetEntity
    
    ''' <summary>
    ''' Only the entity is sent, so which records are saved depends entirely on what the entity
    ''' contains; the reply is a fresh WICAppointmentDetailsDataSetEntity.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveWICAppointmentDetails", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/SaveWICAppointmentDetailsRes"& _ 
        "ponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveWICAppointmentDetailsMPSCS"& _ 
        "erviceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function SaveWICAppointmentDetails(entity As WICAppointmentDetailsDataSetEntity) As WICAppointmentDetailsDataSetEntity
    
    ''' <summary>
    ''' The last operation follows the same pattern as the WIC save, with a fault Action ending in
    ''' "TALMEBEXServiceExceptionFault" rather than "MPSCServiceExceptionFault".
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveProcessingStandards", ReplyAction:="http://tempuri.org/ISystemAdminSchedulerService/SaveProcessingStandardsRes"& _ 
        "ponse"),  _
     System.ServiceModel.FaultContractAttribute(GetType(Global.TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/ISystemAdminSchedulerService/SaveProcessingStandardsTALMEBEX"& _ 
        "ServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")>  _
    Function SaveProcessingStandards(entity As ProcessingStandardsDataSetEntity) As ProcessingStandardsDataSetEntity
    
End Interface
