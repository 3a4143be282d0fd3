' Stand-in for the shell's sign-in service, which is not rebuilt here: it asks for no user and no
' password, and signs in at once by giving the root WorkItem a new session ID.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services

Namespace Stubs.SignIn

    Public Class AuthenticationService
        Implements IAuthenticationService

        Private _workItem As WorkItem

        <ServiceDependency()> _
        Public WriteOnly Property WorkItem() As WorkItem
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        ''' <summary>
        ''' Replaces the root WorkItem's "SessionID" with a new one and clears "SetForLoginAgain".
        ''' </summary>
        Public Sub Authenticate() Implements IAuthenticationService.Authenticate
            Dim root As WorkItem = _workItem.RootWorkItem
            root.Items.Remove("SessionID")
            root.Items.Add(Guid.NewGuid(), "SessionID")
            root.Items.Remove("SetForLoginAgain")
        End Sub

    End Class

End Namespace
