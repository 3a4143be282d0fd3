' Represents one category row of a processing standard as a WCF data contract; rows are nested in
' ProcessingStandard's category arrays and carry CPS_ID as a Guid key. Every criterion is a string
' code: beginning and ending age, participant type, homeless/migrant and walk-in. The two
' allowed-days values are string codes too. Nothing here checks that BeginningAgeCd comes before
' EndingAgeCd, or that the extended days code relates to DaysAllowedCD.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization


Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects
  ''' <summary>
  ''' DTO to transfer processing standard information for minor maintenance. 
  ''' </summary>
  <DataContract(Name:="ProcessingStandardCategory", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <System.Diagnostics.DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class ProcessingStandardCategory
    Inherits WICBusinessObject

    ''' <summary>
    ''' Ages are codes rather than numbers, so comparing two of them as strings orders them by
    ''' character. For example, "10" sorts before "9" because '1' precedes '9'. Convert them to
    ''' numbers before any range test.
    ''' </summary>
    Private BeginningAgeCdField As String
    Private CPS_IDField As Guid
    ''' <summary>
    ''' The suffix is spelled CD here but Cd on most other properties. DataMember has no Name, so
    ''' the element is DaysAllowedCD exactly, and changing the case would change the contract.
    ''' </summary>
    Private DaysAllowedCDField As String
    Private DaysAllowedExtendedCDField As String
    Private EndingAgeCdField As String
    Private HomelessMigrantCdField As String
    Private IDField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    Private ModifyDtField As DateTime
    Private ModifyStfpIDField As Guid
    Private ParticipantTypeCdField As String
    ''' <summary>
    ''' WalkInCd is a string code, not a Boolean. Any value, including Nothing or an empty string,
    ''' is accepted and sent unchanged.
    ''' </summary>
    Private WalkInCdField As String

    <DataMember()>
    Public Property BeginningAgeCd() As String
      Get
        Return BeginningAgeCdField
      End Get
      Set(value As String)
        BeginningAgeCdField = value
      End Set
    End Property

    <DataMember()>
    Public Property CPS_ID() As Guid
      Get
        Return CPS_IDField
      End Get
      Set(value As Guid)
        CPS_IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property DaysAllowedCD() As String
      Get
        Return DaysAllowedCDField
      End Get
      Set(value As String)
        DaysAllowedCDField = value
      End Set
    End Property

    <DataMember()>
    Public Property DaysAllowedExtendedCD() As String
      Get
        Return DaysAllowedExtendedCDField
      End Get
      Set(value As String)
        DaysAllowedExtendedCDField = value
      End Set
    End Property

    <DataMember()>
    Public Property EndingAgeCd() As String
      Get
        Return EndingAgeCdField
      End Get
      Set(value As String)
        EndingAgeCdField = value
      End Set
    End Property

    <DataMember()>
    Public Property HomelessMigrantCd() As String
      Get
        Return HomelessMigrantCdField
      End Get
      Set(value As String)
        HomelessMigrantCdField = value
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
    Public Property ParticipantTypeCd() As String
      Get
        Return ParticipantTypeCdField
      End Get
      Set(value As String)
        ParticipantTypeCdField = value
      End Set
    End Property

    <DataMember()>
    Public Property WalkInCd() As String
      Get
        Return WalkInCdField
      End Get
      Set(value As String)
        WalkInCdField = value
      End Set
    End Property

  End Class
End Namespace
