' Describes one master-schedule column as a WCF data contract: DisplayText is its caption, MS_Id
' is a Guid key and SR_ID is an Integer key, with insert and modify audit stamps. Each DataMember
' property is a plain pass-through to its field. The serializer and callers therefore share the
' same unvalidated state.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  ''' <summary>
  ''' DebuggerStepThrough makes the debugger step over these one-line accessors. To watch a value
  ''' change, put the breakpoint at the caller instead of inside the getter or setter.
  ''' </summary>
  <DataContract(Name:="MasterScheduleColumn", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <System.Diagnostics.DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class MasterScheduleColumn
    Inherits WICBusinessObject

    Private DisplayTextField As String
    Private IDField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    Private MS_IdField As Guid
    Private ModifyDtField As DateTime
    Private ModifyStfpIDField As Guid
    ''' <summary>
    ''' SR_ID is a non-nullable Integer, so an unset value goes out as 0, not as a missing element.
    ''' It has the same type as TemplateScheduleColumn.SR_ID, so the two can be compared without
    ''' conversion.
    ''' </summary>
    Private SR_IDField As Integer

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
    Public Property MS_Id() As Guid
      Get
        Return MS_IdField
      End Get
      Set(value As Guid)
        MS_IdField = value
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

  End Class
End Namespace
