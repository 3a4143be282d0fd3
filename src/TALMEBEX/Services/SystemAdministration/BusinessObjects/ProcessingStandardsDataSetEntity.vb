' Defines a serializable data record that carries processing standards between client and service.
' It holds one array of current ProcessingStandard items, a separate array of deleted ones, a list
' of service message strings, a session Guid and a disconnected flag. The two arrays are
' independent, and nothing here keeps them consistent or free of overlap. Each field sits behind a
' plain property that the data contract serializer uses, while binary serialization works on the
' fields themselves.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects
    
    ''' <summary>
    ''' The namespace is one literal split by a compile-time concatenation, so the line break adds
    ''' no characters; the joined value must match the other side's contract exactly.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ProcessingStandardsDataSetEntity", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.Bus"& _ 
        "inessObjects"),  _
     System.SerializableAttribute()>  _
    Public Class ProcessingStandardsDataSetEntity
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Keeps undeclared members from an incoming message so that they survive a round trip;
        ''' binary serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to False when it is absent from a binary payload, because OptionalField
        ''' tolerates the missing field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DisconnectedField As Boolean
        
        ''' <summary>
        ''' Either array may be Nothing when it was not sent. The properties return the stored
        ''' arrays themselves, so edits made through them change this object.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProcessingStandardDeletedListField() As Global.TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandard
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProcessingStandardListField() As Global.TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandard
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceMessagesField() As String
        
        ''' <summary>
        ''' Stays Guid.Empty when no session id was received.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SessionIDField As System.Guid
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Disconnected() As Boolean
            Get
                Return Me.DisconnectedField
            End Get
            Set
                Me.DisconnectedField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ProcessingStandardDeletedList() As Global.TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandard()
            Get
                Return Me.ProcessingStandardDeletedListField
            End Get
            Set
                Me.ProcessingStandardDeletedListField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ProcessingStandardList() As Global.TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandard()
            Get
                Return Me.ProcessingStandardListField
            End Get
            Set
                Me.ProcessingStandardListField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ServiceMessages() As String()
            Get
                Return Me.ServiceMessagesField
            End Get
            Set
                Me.ServiceMessagesField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SessionID() As System.Guid
            Get
                Return Me.SessionIDField
            End Get
            Set
                Me.SessionIDField = value
            End Set
        End Property
    End Class
    
End Namespace
