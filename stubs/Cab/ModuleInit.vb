' Stand-in for the Composite UI Application Block and ObjectBuilder, which no registry serves: the
' module base class, the injection attributes and the sign-in service's interface.

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>
    ''' The shell calls Load on each module it starts; Load adds the module's services.
    ''' </summary>
    Public MustInherit Class ModuleInit

        Public Overridable Sub Load()
            AddServices()
        End Sub

        Public Overridable Sub AddServices()
        End Sub

    End Class

    ''' <summary>
    ''' Marks a property or constructor parameter that the WorkItem fills in.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Parameter)> _
    Public Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.ObjectBuilder

    ''' <summary>
    ''' Marks the constructor that ObjectBuilder uses.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Constructor)> _
    Public Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.Services

    ''' <summary>
    ''' The shell's sign-in service.
    ''' </summary>
    Public Interface IAuthenticationService
        Sub Authenticate()
    End Interface

End Namespace
