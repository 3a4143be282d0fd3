Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects
    ''' <summary>
    ''' The contract name and namespace are set explicitly, so renaming the class or moving it to
    ''' another namespace leaves the serialized form unchanged. DebuggerStepThrough makes the
    ''' debugger step over the property accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <DataContractAttribute(Name:="Appointment", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")> _
Public Class Appointment
    Inherits TALMEBEX.Services.Base.BusinessObjects.WICBusinessObject

    ''' <summary>
    ''' With no Name or Order given, each DataMember is serialized under its property name. Renaming
    ''' a property therefore changes the wire element and breaks peers that use the old name.
    ''' Members are written in alphabetical order, which matches the listing here.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property AppointmentStatusCd() As String
    <DataMemberAttribute()> _
    Public Property AppointmentTypeCd() As String
    ''' <summary>
    ''' Nullable members arrive as Nothing when absent. Non-nullable Guid members arrive as
    ''' Guid.Empty instead.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property AutoDialFileDt() As System.Nullable(Of System.DateTimeOffset)
    <DataMemberAttribute()> _
    Public Property AutoDialPhoneNr() As String
    <DataMemberAttribute()> _
    Public Property AutoDialResponse() As String
    <DataMemberAttribute()> _
    Public Property AutoDialResult() As String
    <DataMemberAttribute()> _
    Public Property BFam_ID() As System.Nullable(Of System.Guid)
    <DataMemberAttribute()> _
    Public Property Cln_ID() As System.Guid
    ''' <summary>
    ''' StartTime and EndTime keep their UTC offset. InsertDt and ModifyDt are DateTime and carry
    ''' none.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property EndTime() As System.DateTimeOffset
    ''' <summary>
    ''' A Boolean that is absent from incoming data stays False, so a missing value cannot be told
    ''' apart from an explicit False. The same holds for OverBookAllowIn and WalkInIn.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property ExceedProcStandardIn() As Boolean
    <DataMemberAttribute()> _
    Public Property ID() As System.Guid
    <DataMemberAttribute()> _
    Public Property InsertDt() As System.DateTime
    <DataMemberAttribute()> _
    Public Property InsertStfpID() As System.Guid
    ''' <summary>
    ''' MaxStudentNr and UpdatedMaxStudentNr are separate nullable values. Either may be Nothing
    ''' independently.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property MaxStudentNr() As System.Nullable(Of Integer)
    <DataMemberAttribute()> _
    Public Property ModifyDt() As System.DateTime
    <DataMemberAttribute()> _
    Public Property ModifyStfpID() As System.Guid
    <DataMemberAttribute()> _
    Public Property NEClass_ID() As System.Nullable(Of System.Guid)
    <DataMemberAttribute()> _
    Public Property Note() As String
    <DataMemberAttribute()> _
    Public Property Org_ID() As System.Nullable(Of System.Guid)
    <DataMemberAttribute()> _
    Public Property OverBookAllowIn() As Boolean
    ''' <summary>
    ''' The class does not link OverBookReason to OverBookAllowIn, so either can be set without the
    ''' other.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property OverBookReason() As String
    ''' <summary>
    ''' ProcStandardReasonCd is a free string, and the class does not require it when
    ''' ExceedProcStandardIn is True.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property ProcStandardReasonCd() As String
    <DataMemberAttribute()> _
    Public Property RescheduledReason() As String
    ''' <summary>
    ''' This is a String, unlike every other identifier here, which is a Guid.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Resource_ID() As String
    ''' <summary>
    ''' Nothing in this class compares StartTime with EndTime.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property StartTime() As System.DateTimeOffset
    <DataMemberAttribute()> _
    Public Property Stfp_ID() As System.Nullable(Of System.Guid)
    <DataMemberAttribute()> _
    Public Property Subject() As String
    <DataMemberAttribute()> _
    Public Property UpdatedMaxStudentNr() As System.Nullable(Of Integer)
    ''' <summary>
    ''' WICAppointmentTypeCd and AppointmentTypeCd are independent strings with no mapping between
    ''' them here.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property WICAppointmentTypeCd() As String
    <DataMemberAttribute()> _
    Public Property WalkInIn() As Boolean
End Class
End Namespace
