' Links a template schedule to a schedule column for WCF transfer, using a TS_Id Guid key and an
' SR_ID Integer key, along with an ID and insert and modify audit stamps. Rows travel inside
' TemplateSchedule's column arrays. Every property is a plain field pass-through.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  <DataContract(Name:="TemplateScheduleColumn", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class TemplateScheduleColumn
    Inherits WICBusinessObject

    Private IDField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    Private ModifyDtField As DateTime
    Private ModifyStfpIDField As Guid
    ''' <summary>
    ''' SR_ID defaults to 0 when unset, and 0 is sent like any real key.
    ''' </summary>
    Private SR_IDField As Integer
    ''' <summary>
    ''' This property is TS_Id, while TemplateAppointment uses TS_ID. Element names come from
    ''' property names, so the two differ on the wire.
    ''' </summary>
    Private TS_IdField As Guid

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
    Public Property SR_ID() As Integer
      Get
        Return SR_IDField
      End Get
      Set(value As Integer)
        SR_IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property TS_Id() As Guid
      Get
        Return TS_IdField
      End Get
      Set(value As Guid)
        TS_IdField = value
      End Set
    End Property

  End Class
End Namespace
