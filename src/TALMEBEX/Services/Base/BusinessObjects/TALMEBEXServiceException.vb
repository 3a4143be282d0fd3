' Defines a serializable data record that describes a service-side error: a numeric error id, a
' message, a source, a stack trace and a list of exception texts. It inherits Object, not
' Exception, so it cannot be thrown and is only read as data. Each field sits behind a plain
' property. The data contract serializer works through those properties, while binary
' serialization works on the fields directly.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.Base.BusinessObjects
    
    ''' <summary>
    ''' The contract Name and Namespace fix the XML names used on the wire, so changing either one
    ''' means payloads from the other side no longer match this type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects"),  _
     System.SerializableAttribute()>  _
    Public Class TALMEBEXServiceException
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Holds any received members that this contract does not declare, so they can be written
        ''' back out unchanged on a round trip; binary serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept a payload that lacks this field, and
        ''' ErrorId then stays 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorIdField As Integer
        
        ''' <summary>
        ''' May be Nothing when the sender supplied no exception list; the property returns this
        ''' same array, not a copy.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExceptionsField() As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StackTraceField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorId() As Integer
            Get
                Return Me.ErrorIdField
            End Get
            Set
                Me.ErrorIdField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Exceptions() As String()
            Get
                Return Me.ExceptionsField
            End Get
            Set
                Me.ExceptionsField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                Me.MessageField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Source() As String
            Get
                Return Me.SourceField
            End Get
            Set
                Me.SourceField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StackTrace() As String
            Get
                Return Me.StackTraceField
            End Get
            Set
                Me.StackTraceField = value
            End Set
        End Property
    End Class
    
End Namespace
