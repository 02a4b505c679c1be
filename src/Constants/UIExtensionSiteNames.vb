' Reuses the infrastructure UIExtensionSiteNames members unchanged under this project's own
' Constants namespace.
Namespace Constants

    Public Class UIExtensionSiteNames
        Inherits TALMEBEX.Infrastructure.Interface.Constants.UIExtensionSiteNames
    End Class

End Namespace
