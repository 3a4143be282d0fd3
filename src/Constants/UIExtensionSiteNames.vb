' Re-exposes the inherited UI extension site name constants locally, adding none.
Namespace Constants
Public Class UIExtensionSiteNames
    Inherits TALMEBEX.Infrastructure.Interface.Constants.UIExtensionSiteNames
    

End Class
End Namespace
