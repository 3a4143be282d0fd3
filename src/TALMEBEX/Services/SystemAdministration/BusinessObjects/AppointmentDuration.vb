' Carries one appointment-duration record across a WCF service boundary as a data contract. It
' ties a Cln_ID Guid, an AppointmentTypeCd code and an ExpectedDurationCd code together, along
' with insert and modify audit stamps. DataContractSerializer reads and writes each DataMember
' property through its getter and setter, which only copy a private backing field. There is no
' check, default or conversion on the way. WICAppointmentDetailsDataSetEntity carries arrays of
' this type.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  ''' <summary>
  ''' The client's serializer matches on the contract Name and Namespace strings, not on the CLR
  ''' class name, so editing either string breaks exchange with existing callers. No Order is set,
  ''' so members are written after the base-class members, in alphabetical order of property name.
  ''' </summary>
  <DataContract(Name:="AppointmentDuration", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class AppointmentDuration
    Inherits WICBusinessObject

    ''' <summary>
    ''' The type and duration are string codes, not numbers or TimeSpans, so no arithmetic or range
    ''' check happens here. A code of Nothing is written as a nil element.
    ''' </summary>
    Private AppointmentTypeCdField As String
    ''' <summary>
    ''' A Guid field that is never set holds Guid.Empty, and it is serialized like any real key. A
    ''' receiver cannot tell an unset Cln_ID from a real one by presence alone.
    ''' </summary>
    Private Cln_IDField As Guid
    Private ExpectedDurationCdField As String
    Private IDField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    Private ModifyDtField As DateTime
    Private ModifyStfpIDField As Guid
    Private ShortNameField As String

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
    Public Property ExpectedDurationCd() As String
      Get
        Return ExpectedDurationCdField
      End Get
      Set(value As String)
        ExpectedDurationCdField = value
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
    Public Property ShortName() As String
      Get
        Return ShortNameField
      End Get
      Set(value As String)
        ShortNameField = value
      End Set
    End Property

  End Class
End Namespace
