' Container that carries a whole master schedule data set to and from the scheduler service in a
' single message. Each kind of record appears as a pair of arrays, a current list and a deleted
' list. A session identifier, a status code and service messages travel alongside them. Unlike the
' records it holds, it does not inherit WICBusinessObject; it repeats the same disposal and
' extension-data pattern itself.
Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <DataContractAttribute(Name:="MasterScheduleDataSetEntity", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")> _
Public Class MasterScheduleDataSetEntity
    Implements IDisposable, IExtensibleDataObject

    ''' <summary>
    ''' Not serialized, and the serializer skips constructors, so a deserialized instance still
    ''' starts with this field False.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls to Dispose

    Public Sub New()
        MyBase.New()

    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


    ''' <summary>
    ''' Keeps message members this class does not declare, so they go back unchanged on the next
    ''' save.
    ''' </summary>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject _
            Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData

    ''' <summary>
    ''' Any list absent from a message stays Nothing after deserialization, so readers should check
    ''' for Nothing before iterating.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property AppointmentDeletedList() As Appointment()
    <DataMemberAttribute()> _
    Public Property AppointmentList() As Appointment()
    <DataMemberAttribute()> _
    Public Property Disconnected() As Boolean
    <DataMemberAttribute()> _
    Public Property MasterScheduleDeletedList() As MasterSchedule()
    <DataMemberAttribute()> _
    Public Property MasterScheduleList() As MasterSchedule()
    <DataMemberAttribute()> _
    Public Property MasterScheduleUpdateHistoryDeletedList() As MasterScheduleUpdateHistory()
    <DataMemberAttribute()> _
    Public Property MasterScheduleUpdateHistoryList() As MasterScheduleUpdateHistory()
    <DataMemberAttribute()> _
    Public Property ScheduleResourceDeletedList() As ScheduleResource()
    <DataMemberAttribute()> _
    Public Property ScheduleResourceList() As ScheduleResource()
    <DataMemberAttribute()> _
    Public Property ServiceMessages() As String()
    <DataMemberAttribute()> _
    Public Property SessionID() As System.Guid
    <DataMemberAttribute()> _
    Public Property Status() As Integer
End Class
End Namespace
