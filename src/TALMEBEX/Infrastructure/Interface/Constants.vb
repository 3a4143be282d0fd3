' The shell's shared name classes, which the module's Constants classes extend. No member is read
' here, so they hold none.
Namespace TALMEBEX.Infrastructure.Interface.Constants

    Public Class CommandNames
    End Class

    Public Class EventTopicNames
    End Class

    Public Class UIExtensionSiteNames
    End Class

    Public Class WorkspaceNames
    End Class

End Namespace
