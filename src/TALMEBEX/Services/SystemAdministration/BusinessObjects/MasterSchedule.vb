' Data contract for one master schedule record, carried inside MasterScheduleDataSetEntity to and
' from the scheduler service. It inherits the two Boolean flags and the extension data from
' WICBusinessObject. Its columns are nested as two arrays, one for current columns and one for
' deleted ones. The time values are nullable offsets, so a missing time is sent as null rather
' than as a default date.
Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
    <DataContractAttribute(Name:="MasterSchedule", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class MasterSchedule
    Inherits TALMEBEX.Services.Base.BusinessObjects.WICBusinessObject
    <DataMemberAttribute()> _
    Public Property Cln_ID() As System.Guid
    <DataMemberAttribute()> _
    Public Property CloseTime() As System.Nullable(Of System.DateTimeOffset)
    <DataMemberAttribute()> _
    Public Property ClosedReason() As String
    <DataMemberAttribute()> _
    Public Property HolidayName() As String
    <DataMemberAttribute()> _
    Public Property Id() As System.Guid
    ''' <summary>
    ''' InsertDt and ModifyDt are non-nullable DateTime values, so when unset they serialize as
    ''' DateTime.MinValue.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property InsertDt() As System.DateTime
    <DataMemberAttribute()> _
    Public Property InsertStfpID() As System.Guid
    <DataMemberAttribute()> _
    Public Property MasterScheduleColumnDeletedList() As MasterScheduleColumn()
    <DataMemberAttribute()> _
    Public Property MasterScheduleColumnList() As MasterScheduleColumn()
    <DataMemberAttribute()> _
    Public Property MasterScheduleDt() As System.Nullable(Of System.DateTimeOffset)
    <DataMemberAttribute()> _
    Public Property ModifyDt() As System.DateTime
    <DataMemberAttribute()> _
    Public Property ModifyStfpID() As System.Guid
    <DataMemberAttribute()> _
    Public Property OpenTime() As System.Nullable(Of System.DateTimeOffset)
End Class
End Namespace
