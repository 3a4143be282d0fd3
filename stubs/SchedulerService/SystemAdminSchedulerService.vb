' Stand-in for the scheduler WCF service, which can't be had here. It does the service's work in
' memory: what is saved is kept until the process ends.
Imports System.ServiceModel
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects

Namespace Stubs.SchedulerService

    ''' <summary>
    ''' One instance serves every call, one call at a time.
    ''' </summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)> _
    Public Class SystemAdminSchedulerService
        Implements ISystemAdminSchedulerService

        ''' <summary>
        ''' The ErrorId of the fault for a StartDate after EndDate.
        ''' </summary>
        Public Const InvalidDateRangeErrorId As Integer = 1

        Private ReadOnly _masterSchedules As New Dictionary(Of Guid, ClinicMasterSchedule)()
        Private ReadOnly _templates As New Dictionary(Of Guid, Store(Of TemplateSchedule))()
        Private ReadOnly _durations As New Store(Of AppointmentDuration)(Function(d) d.ID)
        Private ReadOnly _standards As New Store(Of ProcessingStandard)(Function(s) s.ID)

        Public Function GetSchedulerMasterScheduleByClinicID(ByVal sessionId As Guid, ByVal ClinicID As Guid) As MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerMasterScheduleByClinicID
            CheckSession(sessionId)
            Return MasterScheduleOf(ClinicID).ToEntity(sessionId)
        End Function

        Public Function GetSchedulerMasterScheduleByClinicIDAndDateRange(ByVal sessionId As Guid, ByVal ClinicID As Guid, ByVal StartDate As Date, ByVal EndDate As Date) As MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerMasterScheduleByClinicIDAndDateRange
            CheckSession(sessionId)
            CheckRange(StartDate, EndDate)
            Return MasterScheduleOf(ClinicID).ToEntity(sessionId, Function(d) d.Date >= StartDate.Date AndAlso d.Date <= EndDate.Date)
        End Function

        Public Function SaveMasterScheduleByClinicID(ByVal ClinicID As Guid, ByVal entity As MasterScheduleDataSetEntity) As MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.SaveMasterScheduleByClinicID
            CheckSession(entity.SessionID)
            MasterScheduleOf(ClinicID).Save(entity)
            Return GetSchedulerMasterScheduleByClinicID(entity.SessionID, ClinicID)
        End Function

        Public Function SaveMasterScheduleByClinicIDAndDateRange(ByVal ClinicID As Guid, ByVal StartDate As Date, ByVal EndDate As Date, ByVal entity As MasterScheduleDataSetEntity) As MasterScheduleDataSetEntity Implements ISystemAdminSchedulerService.SaveMasterScheduleByClinicIDAndDateRange
            CheckSession(entity.SessionID)
            CheckRange(StartDate, EndDate)
            MasterScheduleOf(ClinicID).Save(entity)
            Return GetSchedulerMasterScheduleByClinicIDAndDateRange(entity.SessionID, ClinicID, StartDate, EndDate)
        End Function

        Public Function GetSchedulerTemplatesByClinicID(ByVal sessionId As Guid, ByVal ClinicID As Guid) As TemplateDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerTemplatesByClinicID
            CheckSession(sessionId)
            Return New TemplateDataSetEntity With {.SessionID = sessionId, .TemplateScheduleList = TemplatesOf(ClinicID).All()}
        End Function

        Public Function GetSchedulerTemplateByTemplateID(ByVal sessionId As Guid, ByVal TemplateID As Guid) As TemplateDataSetEntity Implements ISystemAdminSchedulerService.GetSchedulerTemplateByTemplateID
            CheckSession(sessionId)
            Dim found = _templates.Values.SelectMany(Function(held) held.All()).Where(Function(t) t.Id = TemplateID)
            Return New TemplateDataSetEntity With {.SessionID = sessionId, .TemplateScheduleList = found.ToArray()}
        End Function

        Public Function SaveTemplateByClinicID(ByVal ClinicID As Guid, ByVal entity As TemplateDataSetEntity) As TemplateDataSetEntity Implements ISystemAdminSchedulerService.SaveTemplateByClinicID
            CheckSession(entity.SessionID)
            TemplatesOf(ClinicID).Save(entity.TemplateScheduleList, entity.TemplateScheduleDeletedList)
            Return GetSchedulerTemplatesByClinicID(entity.SessionID, ClinicID)
        End Function

        ''' <summary>
        ''' Saves the entity's template with that ID in the clinic that holds it, or else in its
        ''' Cln_ID's clinic, and returns it.
        ''' </summary>
        Public Function SaveTemplateByTemplateID(ByVal templateID As Guid, ByVal entity As TemplateDataSetEntity) As TemplateDataSetEntity Implements ISystemAdminSchedulerService.SaveTemplateByTemplateID
            CheckSession(entity.SessionID)
            Dim saved = If(entity.TemplateScheduleList, {}).Where(Function(t) t.Id = templateID).Take(1).ToArray()
            If saved.Length = 1 Then
                Dim clinicID As Guid = saved(0).Cln_ID
                For Each held In _templates
                    If held.Value.All().Any(Function(t) t.Id = templateID) Then clinicID = held.Key
                Next
                TemplatesOf(clinicID).Save(saved, Nothing)
            End If
            Return New TemplateDataSetEntity With {.SessionID = entity.SessionID, .TemplateScheduleList = saved}
        End Function

        Public Function GetWICAppointmentDetails(ByVal sessionId As Guid) As WICAppointmentDetailsDataSetEntity Implements ISystemAdminSchedulerService.GetWICAppointmentDetails
            CheckSession(sessionId)
            Return New WICAppointmentDetailsDataSetEntity With {.SessionID = sessionId, .AppointmentDurationList = _durations.All()}
        End Function

        Public Function SaveWICAppointmentDetails(ByVal entity As WICAppointmentDetailsDataSetEntity) As WICAppointmentDetailsDataSetEntity Implements ISystemAdminSchedulerService.SaveWICAppointmentDetails
            CheckSession(entity.SessionID)
            _durations.Save(entity.AppointmentDurationList, entity.AppointmentDurationDeletedList)
            Return GetWICAppointmentDetails(entity.SessionID)
        End Function

        Public Function GetProcessingStandards(ByVal sessionId As Guid) As ProcessingStandardsDataSetEntity Implements ISystemAdminSchedulerService.GetProcessingStandards
            CheckSession(sessionId)
            Return New ProcessingStandardsDataSetEntity With {.SessionID = sessionId, .ProcessingStandardList = _standards.All()}
        End Function

        Public Function SaveProcessingStandards(ByVal entity As ProcessingStandardsDataSetEntity) As ProcessingStandardsDataSetEntity Implements ISystemAdminSchedulerService.SaveProcessingStandards
            CheckSession(entity.SessionID)
            _standards.Save(entity.ProcessingStandardList, entity.ProcessingStandardDeletedList)
            Return GetProcessingStandards(entity.SessionID)
        End Function

        Private Function MasterScheduleOf(ByVal clinicID As Guid) As ClinicMasterSchedule
            If Not _masterSchedules.ContainsKey(clinicID) Then _masterSchedules.Add(clinicID, New ClinicMasterSchedule())
            Return _masterSchedules(clinicID)
        End Function

        Private Function TemplatesOf(ByVal clinicID As Guid) As Store(Of TemplateSchedule)
            If Not _templates.ContainsKey(clinicID) Then _templates.Add(clinicID, New Store(Of TemplateSchedule)(Function(t) t.Id))
            Return _templates(clinicID)
        End Function

        ''' <summary>
        ''' Any session but Guid.Empty is taken as signed in.
        ''' </summary>
        Private Shared Sub CheckSession(ByVal sessionId As Guid)
            If sessionId = Guid.Empty Then Fail("Session does not exist", "Session does not exist", 0)
        End Sub

        Private Shared Sub CheckRange(ByVal startDate As Date, ByVal endDate As Date)
            If startDate > endDate Then
                Fail("The date range is not valid", String.Format("StartDate {0:d} is after EndDate {1:d}.", startDate, endDate), InvalidDateRangeErrorId)
            End If
        End Sub

        Private Shared Sub Fail(ByVal reason As String, ByVal message As String, ByVal errorId As Integer)
            Dim detail As New TALMEBEXServiceException With {.Message = message, .ErrorId = errorId}
            Throw New FaultException(Of TALMEBEXServiceException)(detail, New FaultReason(reason))
        End Sub

    End Class

    ''' <summary>
    ''' What one clinic's master schedule holds.
    ''' </summary>
    Friend Class ClinicMasterSchedule

        Private ReadOnly _days As New Store(Of MasterSchedule)(Function(m) m.Id)
        Private ReadOnly _appointments As New Store(Of Appointment)(Function(a) a.ID)
        Private ReadOnly _resources As New Store(Of ScheduleResource)(Function(r) r.ID)
        Private ReadOnly _history As New Store(Of MasterScheduleUpdateHistory)(Function(h) h.Id)

        Public Sub Save(ByVal entity As MasterScheduleDataSetEntity)
            _days.Save(entity.MasterScheduleList, entity.MasterScheduleDeletedList)
            _appointments.Save(entity.AppointmentList, entity.AppointmentDeletedList)
            _resources.Save(entity.ScheduleResourceList, entity.ScheduleResourceDeletedList)
            _history.Save(entity.MasterScheduleUpdateHistoryList, entity.MasterScheduleUpdateHistoryDeletedList)
        End Sub

        ''' <summary>
        ''' Every day, appointment, resource and history entry; with a date range, only the days whose
        ''' MasterScheduleDt, and the appointments whose StartTime, it holds.
        ''' </summary>
        Public Function ToEntity(ByVal sessionId As Guid, Optional ByVal inRange As Func(Of DateTimeOffset, Boolean) = Nothing) As MasterScheduleDataSetEntity
            Dim days As MasterSchedule() = _days.All()
            Dim appointments As Appointment() = _appointments.All()
            If inRange IsNot Nothing Then
                days = days.Where(Function(m) m.MasterScheduleDt.HasValue AndAlso inRange(m.MasterScheduleDt.Value)).ToArray()
                appointments = appointments.Where(Function(a) inRange(a.StartTime)).ToArray()
            End If
            Return New MasterScheduleDataSetEntity With {
                .SessionID = sessionId,
                .MasterScheduleList = days,
                .AppointmentList = appointments,
                .ScheduleResourceList = _resources.All(),
                .MasterScheduleUpdateHistoryList = _history.All()}
        End Function

    End Class

    ''' <summary>
    ''' Items kept in the order first saved, each under the ID that the key function reads.
    ''' </summary>
    Friend Class Store(Of T)

        Private ReadOnly _key As Func(Of T, Guid)
        Private ReadOnly _items As New List(Of T)()

        Public Sub New(ByVal key As Func(Of T, Guid))
            _key = key
        End Sub

        ''' <summary>
        ''' Adds or replaces each of items by its ID, then removes those with the IDs of deleted.
        ''' Either may be Nothing.
        ''' </summary>
        Public Sub Save(ByVal items As T(), ByVal deleted As T())
            For Each item As T In If(items, {})
                Dim index As Integer = _items.FindIndex(Function(held) _key(held) = _key(item))
                If index >= 0 Then _items(index) = item Else _items.Add(item)
            Next
            For Each item As T In If(deleted, {})
                _items.RemoveAll(Function(held) _key(held) = _key(item))
            Next
        End Sub

        Public Function All() As T()
            Return _items.ToArray()
        End Function

    End Class

End Namespace
