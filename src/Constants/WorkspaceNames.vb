' Re-exposes the inherited workspace name constants in this namespace, adding none.
Namespace Constants
Public Class WorkspaceNames
    Inherits TALMEBEX.Infrastructure.Interface.Constants.WorkspaceNames

End Class
End Namespace
