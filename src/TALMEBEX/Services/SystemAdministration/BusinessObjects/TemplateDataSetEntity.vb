' Bundles template schedules for one WCF call: current and deleted TemplateSchedule arrays,
' service messages, a session Guid and a Disconnected flag. It implements IExtensibleDataObject,
' so message elements that match no DataMember are kept in ExtensionData and written back when the
' object is reserialized.
Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  <DataContract(Name:="TemplateDataSetEntity", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class TemplateDataSetEntity
    Implements IExtensibleDataObject

    Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData

    <DataMember()>
    Public Property Disconnected As Boolean

    <DataMember()>
    Public Property ServiceMessages As String()

    <DataMember()>
    Public Property SessionID As Guid

    <DataMember()>
    Public Property TemplateScheduleDeletedList As TemplateSchedule()

    <DataMember()>
    Public Property TemplateScheduleList As TemplateSchedule()

  End Class
End Namespace
