' Re-exposes the inherited event topic name constants in this namespace, adding none.
Namespace Constants
Public Class EventTopicNames
    Inherits TALMEBEX.Infrastructure.Interface.Constants.EventTopicNames

End Class
End Namespace
