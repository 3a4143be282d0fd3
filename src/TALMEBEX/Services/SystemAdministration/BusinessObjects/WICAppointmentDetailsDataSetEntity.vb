' Bundles current and deleted AppointmentDuration arrays with a session Guid and an Exception for
' one WCF call. As an IExtensibleDataObject, it keeps unmatched message elements in ExtensionData
' so they survive a round trip.
Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

<DataContract(Name:="WICAppointmentDetailsDataSetEntity", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
       <System.Diagnostics.DebuggerStepThrough()> _
       <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")> _
Public Class WICAppointmentDetailsDataSetEntity
    Implements IExtensibleDataObject

    Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData

    <DataMember()>
    Public Property AppointmentDurationDeletedList() As AppointmentDuration()

    <DataMember()>
    Public Property AppointmentDurationList() As AppointmentDuration()

    ''' <summary>
    ''' The exception is carried as contract data rather than thrown across the call. A receiver
    ''' sees it only by reading this property, and it is Nothing when unset.
    ''' </summary>
    <DataMember()>
    Public Property EntityException() As Exception

    <DataMember()>
    Public Property SessionID() As Guid

  End Class
End Namespace
