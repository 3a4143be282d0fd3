' Declares a session-free interface whose twelve methods match the scheduler service contract's
' operations by name and return type, but none takes a session Guid; Date here is the VB alias for
' System.DateTime, so the date values are of the same type.
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects

Namespace TALMEBEX.SystemAdminSchedulerProxyService
    Public Interface ISystemAdminSchedulerProxyService

        Function GetSchedulerMasterScheduleByClinicID(ClinicID As System.Guid) As MasterScheduleDataSetEntity

        Function GetSchedulerTemplatesByClinicID(ClinicID As System.Guid) As TemplateDataSetEntity

        Function GetSchedulerTemplateByTemplateID(TemplateID As System.Guid) As TemplateDataSetEntity

        Function SaveMasterScheduleByClinicID(ClinicID As System.Guid, entity As MasterScheduleDataSetEntity) As MasterScheduleDataSetEntity

        Function SaveTemplateByClinicID(ClinicID As System.Guid, entity As TemplateDataSetEntity) As TemplateDataSetEntity

        Function SaveTemplateByTemplateID(templateID As System.Guid, entity As TemplateDataSetEntity) As TemplateDataSetEntity

        Function GetWICAppointmentDetails() As WICAppointmentDetailsDataSetEntity

        Function SaveWICAppointmentDetails(entity As WICAppointmentDetailsDataSetEntity) As WICAppointmentDetailsDataSetEntity

        Function GetProcessingStandards() As ProcessingStandardsDataSetEntity 

        Function SaveProcessingStandards(entity As ProcessingStandardsDataSetEntity) As ProcessingStandardsDataSetEntity

        Function GetSchedulerMasterScheduleByClinicIDAndDateRange(ClinicID As System.Guid, startDate As Date, endDate As Date) As MasterScheduleDataSetEntity

        ''' <summary>
        ''' The entity comes before the two dates here but after them in the service contract, so
        ''' code forwarding this call must reorder arguments; swapping startdate and enddate still
        ''' compiles.
        ''' </summary>
        Function SaveMasterScheduleByClinicIDAndDateRange(ClinicID As System.Guid, entity As MasterScheduleDataSetEntity, startdate As Date, enddate As Date) As MasterScheduleDataSetEntity
    End Interface
End Namespace
