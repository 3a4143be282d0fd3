' Re-exposes the inherited command name constants in this namespace, adding none.
Namespace Constants
Public Class CommandNames
    Inherits TALMEBEX.Infrastructure.Interface.Constants.CommandNames

End Class
End Namespace
