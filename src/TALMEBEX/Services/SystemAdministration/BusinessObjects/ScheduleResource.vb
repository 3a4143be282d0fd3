' Describes one schedulable resource as a WCF data contract. It holds an Integer Resource_Id,
' display text, appointment-type and spoken-language codes, a Cln_ID key, an optional StfP_ID and
' an optional usage count, plus audit stamps. The properties only store and return their backing
' fields, so the serializer fills them straight from the message. StfP_ID and UsageCnt are the
' only nullable members, so a resource can be sent without either.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  <DataContract(Name:="ScheduleResource", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <System.Diagnostics.DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class ScheduleResource
    Inherits WICBusinessObject

    Private AppointmentTypeCdField As String
    Private Cln_IDField As Guid
    Private DisplayTextField As String
    Private IDField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    Private ModifyDtField As DateTime
    Private ModifyStfpIDField As Guid
    ''' <summary>
    ''' Resource_Id is an Integer, but TemplateAppointment.Resource_ID is a String, so matching the
    ''' two needs a conversion: for example, 12 becomes "12". The letter case of the two names also
    ''' differs.
    ''' </summary>
    Private Resource_IdField As Integer
    Private SpokenLanguageCdField As String
    ''' <summary>
    ''' A StfP_ID of Nothing goes out as a nil element, which is distinct from Guid.Empty. Readers
    ''' must check HasValue before using the key.
    ''' </summary>
    Private StfP_IDField As Guid?
    ''' <summary>
    ''' A UsageCnt of Nothing means no count was supplied, which is not the same as 0. Lifted VB
    ''' arithmetic keeps it that way: UsageCnt + 1 is still Nothing. Use GetValueOrDefault() when a
    ''' zero start is wanted.
    ''' </summary>
    Private UsageCntField As Integer?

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
    Public Property DisplayText() As String
      Get
        Return DisplayTextField
      End Get
      Set(value As String)
        DisplayTextField = value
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
    Public Property ModifyDt() As DateTime
      Get
        Return ModifyDtField
      End Get
      Set(value As DateTime)
        ModifyDtField = value
      End Set
    End Property

    <DataMember()>
    Public Property ModifyStfpID() As Guid
      Get
        Return ModifyStfpIDField
      End Get
      Set(value As Guid)
        ModifyStfpIDField = value
      End Set
    End Property

    <DataMember()>
    Public Property Resource_Id() As Integer
      Get
        Return Resource_IdField
      End Get
      Set(value As Integer)
        Resource_IdField = value
      End Set
    End Property

    <DataMember()>
    Public Property SpokenLanguageCd() As String
      Get
        Return SpokenLanguageCdField
      End Get
      Set(value As String)
        SpokenLanguageCdField = value
      End Set
    End Property

    <DataMember()>
    Public Property StfP_ID() As Guid?
      Get
        Return StfP_IDField
      End Get
      Set(value As Guid?)
        StfP_IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property UsageCnt() As Integer?
      Get
        Return UsageCntField
      End Get
      Set(value As Integer?)
        UsageCntField = value
      End Set
    End Property

  End Class

End Namespace
