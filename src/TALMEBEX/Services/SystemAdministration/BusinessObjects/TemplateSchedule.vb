' Represents one template schedule and its children for WCF transfer. It holds open and close
' times, a name, holiday and closed-reason text and a Cln_ID key. It also holds paired current and
' deleted arrays of TemplateAppointment and TemplateScheduleColumn. Each property copies straight
' to or from its field, so the arrays are held by reference, and the serializer writes the whole
' tree, children included. TemplateDataSetEntity carries arrays of this type.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  <DataContract(Name:="TemplateSchedule", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class TemplateSchedule
    Inherits WICBusinessObject

    Private Cln_IDField As Guid
    ''' <summary>
    ''' OpenTime and CloseTime are optional and independent of each other. Either may be Nothing,
    ''' and nothing here checks that OpenTime precedes CloseTime.
    ''' </summary>
    Private CloseTimeField As DateTimeOffset?
    Private ClosedReasonField As String
    Private HolidayNameField As String
    ''' <summary>
    ''' This key property is spelled Id, not ID as in the child records, so its element is Id.
    ''' Element matching is case-sensitive, so a sender that writes ID would leave this property at
    ''' Guid.Empty.
    ''' </summary>
    Private IdField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    Private ModifyDtField As DateTime
    Private ModifyStfpIDField As Guid
    Private NameField As String
    Private OpenTimeField As DateTimeOffset?
    ''' <summary>
    ''' Each deleted array and its current array are independent, and each is Nothing until set, in
    ''' which case it is written as nil. A child can appear in both arrays unless callers keep them
    ''' apart.
    ''' </summary>
    Private TemplateAppointmentDeletedListField As TemplateAppointment()
    Private TemplateAppointmentListField As TemplateAppointment()
    ''' <summary>
    ''' The column arrays hold TemplateScheduleColumn rows, each carrying its own TS_Id. Nothing
    ''' here checks that TS_Id matches this schedule's Id.
    ''' </summary>
    Private TemplateScheduleColumnDeletedListField As TemplateScheduleColumn()
    Private TemplateScheduleColumnListField As TemplateScheduleColumn()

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
    Public Property CloseTime() As DateTimeOffset?
      Get
        Return CloseTimeField
      End Get
      Set(value As DateTimeOffset?)
        CloseTimeField = value
      End Set
    End Property

    <DataMember()>
    Public Property ClosedReason() As String
      Get
        Return ClosedReasonField
      End Get
      Set(value As String)
        ClosedReasonField = value
      End Set
    End Property

    <DataMember()>
    Public Property HolidayName() As String
      Get
        Return HolidayNameField
      End Get
      Set(value As String)
        HolidayNameField = value
      End Set
    End Property

    <DataMember()>
    Public Property Id() As Guid
      Get
        Return IdField
      End Get
      Set(value As Guid)
        IdField = value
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
    Public Property Name() As String
      Get
        Return NameField
      End Get
      Set(value As String)
        NameField = value
      End Set
    End Property

    <DataMember()>
    Public Property OpenTime() As DateTimeOffset?
      Get
        Return OpenTimeField
      End Get
      Set(value As DateTimeOffset?)
        OpenTimeField = value
      End Set
    End Property

    <DataMember()>
    Public Property TemplateAppointmentDeletedList() As TemplateAppointment()
      Get
        Return TemplateAppointmentDeletedListField
      End Get
      Set(value As TemplateAppointment())
        TemplateAppointmentDeletedListField = value
      End Set
    End Property

    ''' <summary>
    ''' Assigning this property replaces the array reference outright. The previous array is not
    ''' merged, copied or cleared.
    ''' </summary>
    <DataMember()>
    Public Property TemplateAppointmentList() As TemplateAppointment()
      Get
        Return TemplateAppointmentListField
      End Get
      Set(value As TemplateAppointment())
        TemplateAppointmentListField = value
      End Set
    End Property

    <DataMember()>
    Public Property TemplateScheduleColumnDeletedList() As TemplateScheduleColumn()
      Get
        Return TemplateScheduleColumnDeletedListField
      End Get
      Set(value As TemplateScheduleColumn())
        TemplateScheduleColumnDeletedListField = value
      End Set
    End Property

    <DataMember()>
    Public Property TemplateScheduleColumnList() As TemplateScheduleColumn()
      Get
        Return TemplateScheduleColumnListField
      End Get
      Set(value As TemplateScheduleColumn())
        TemplateScheduleColumnListField = value
      End Set
    End Property

  End Class

End Namespace
