' Base class for the serializable scheduler business objects. It declares the derived types the
' data-contract serializer may meet wherever this base type is expected. It also carries two
' Boolean flags in each message. ExtensionData keeps message members this class does not
' recognize, so they survive a read, modify and send round trip. Disposal only records that it has
' happened.
Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.Base.BusinessObjects
''' <summary>
''' Without these KnownType entries, an object of a listed derived type sent where WICBusinessObject
''' is declared would fail to serialize or deserialize. Any new derived type that travels this way
''' needs its own entry.
''' </summary>
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.AppointmentDuration))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandard))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandardCategory))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.Appointment))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleColumn))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterSchedule))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleUpdateHistory))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.ScheduleResource))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateAppointment))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateSchedule))> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <DataContractAttribute(Name:="WICBusinessObject", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    <KnownType(GetType(TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateScheduleColumn))> _
    Public Class WICBusinessObject
    Implements IDisposable, IExtensibleDataObject

    ''' <summary>
    ''' Not a data member, so it is never serialized and each deserialized copy starts as not
    ''' disposed.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls to Dispose

    Public Sub New()
        MyBase.New()

    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the flag changes, so a repeated call just sets it again and has no other effect.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' No finalizer is declared here, so this call matters only if a derived class adds one.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Holds members from a newer contract version that this class does not declare, and writes
    ''' them back when the object is sent again.
    ''' </summary>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject _
            Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData

    <DataMemberAttribute()> _
    Public Property isChanged As Boolean
    <DataMemberAttribute()> _
    Public Property isNew As Boolean
End Class
End Namespace
