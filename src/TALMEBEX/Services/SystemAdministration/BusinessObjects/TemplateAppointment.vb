' Carries one appointment slot of a template schedule over WCF, with a TS_ID Guid key; slots are
' nested in TemplateSchedule's appointment arrays. It holds start and end times as DateTimeOffset,
' plus a subject, a string Resource_ID, two appointment type codes and an overbooking flag. Unlike
' the other records in this namespace, it has insert stamps but no modify stamps. Every property
' is a direct field pass-through.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  <DataContract(Name:="TemplateAppointment", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class TemplateAppointment
    Inherits WICBusinessObject

    Private AppointmentTypeCdField As String
    Private Cln_IDField As Guid
    ''' <summary>
    ''' Nothing requires StartTime to come before EndTime, so a slot from 09:30 to 09:00 is stored
    ''' and sent as given. Both values keep their UTC offsets, so compare them as DateTimeOffset,
    ''' which uses UTC, rather than by clock time.
    ''' </summary>
    Private EndTimeField As DateTimeOffset
    Private IDField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    ''' <summary>
    ''' OverBookAllowIn is a non-nullable Boolean, so an unset flag is sent as False. An unset flag
    ''' cannot be told apart from an explicit False.
    ''' </summary>
    Private OverBookAllowInField As Boolean
    Private Resource_IDField As String
    Private StartTimeField As DateTimeOffset
    Private SubjectField As String
    Private TS_IDField As Guid
    ''' <summary>
    ''' WICAppointmentTypeCd and AppointmentTypeCd are separate strings with no link kept between
    ''' them. Updating one leaves the other unchanged.
    ''' </summary>
    Private WICAppointmentTypeCdField As String

    <DataMember()>
    Public Property AppointmentTypeCd() As String
      Get
        Return AppointmentTypeCdField
      End Get
      Set(value As String)
        AppointmentTypeCdField = value
      End Set
    End Property

    <DataMember()>
    Public Property Cln_ID() As Guid
      Get
        Return Cln_IDField
      End Get
      Set(value As Guid)
        Cln_IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property EndTime() As DateTimeOffset
      Get
        Return EndTimeField
      End Get
      Set(value As DateTimeOffset)
        EndTimeField = value
      End Set
    End Property

    <DataMember()>
    Public Property ID() As Guid
      Get
        Return IDField
      End Get
      Set(value As Guid)
        IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property InsertDt() As DateTime
      Get
        Return InsertDtField
      End Get
      Set(value As DateTime)
        InsertDtField = value
      End Set
    End Property

    <DataMember()>
    Public Property InsertStfpID() As Guid
      Get
        Return InsertStfpIDField
      End Get
      Set(value As Guid)
        InsertStfpIDField = value
      End Set
    End Property

    <DataMember()>
    Public Property OverBookAllowIn() As Boolean
      Get
        Return OverBookAllowInField
      End Get
      Set(value As Boolean)
        OverBookAllowInField = value
      End Set
    End Property

    <DataMember()>
    Public Property Resource_ID() As String
      Get
        Return Resource_IDField
      End Get
      Set(value As String)
        Resource_IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property StartTime() As DateTimeOffset
      Get
        Return StartTimeField
      End Get
      Set(value As DateTimeOffset)
        StartTimeField = value
      End Set
    End Property

    <DataMember()>
    Public Property Subject() As String
      Get
        Return SubjectField
      End Get
      Set(value As String)
        SubjectField = value
      End Set
    End Property

    <DataMember()>
    Public Property TS_ID() As Guid
      Get
        Return TS_IDField
      End Get
      Set(value As Guid)
        TS_IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property WICAppointmentTypeCd() As String
      Get
        Return WICAppointmentTypeCdField
      End Get
      Set(value As String)
        WICAppointmentTypeCdField = value
      End Set
    End Property

  End Class
End Namespace
