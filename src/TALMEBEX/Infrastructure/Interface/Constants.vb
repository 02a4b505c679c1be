Namespace TALMEBEX.Infrastructure.Interface.Constants

    ''' <summary>
    ''' Base of the module's command names; the module reads no shared name from it.
    ''' </summary>
    Public Class CommandNames
    End Class

    ''' <summary>
    ''' Base of the module's event topic names; the module reads no shared name from it.
    ''' </summary>
    Public Class EventTopicNames
    End Class

    ''' <summary>
    ''' Base of the module's UI extension site names; the module reads no shared name from it.
    ''' </summary>
    Public Class UIExtensionSiteNames
    End Class

    ''' <summary>
    ''' Base of the module's workspace names; the module reads no shared name from it.
    ''' </summary>
    Public Class WorkspaceNames
    End Class

End Namespace
