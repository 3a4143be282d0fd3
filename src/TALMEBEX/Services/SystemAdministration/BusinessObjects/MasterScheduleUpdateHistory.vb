Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects
    ''' <summary>
    ''' This class uses the same contract namespace as Appointment and, like it, fixes the contract
    ''' name, so the class can be renamed without changing the serialized form.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
    <DataContractAttribute(Name:="MasterScheduleUpdateHistory", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class MasterScheduleUpdateHistory
    Inherits TALMEBEX.Services.Base.BusinessObjects.WICBusinessObject

    <DataMemberAttribute()> _
    Public Property Cln_ID() As System.Guid
    ''' <summary>
    ''' Data member names are case-sensitive, so this key is serialized as Id while Appointment's
    ''' key is serialized as ID.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Id() As System.Guid
    <DataMemberAttribute()> _
    Public Property ModifyDt() As System.DateTime
    <DataMemberAttribute()> _
    Public Property ModifyStfpID() As System.Guid
End Class
End Namespace
