' Reuses the infrastructure EventTopicNames members unchanged under this project's own Constants
' namespace.
Namespace Constants

    Public Class EventTopicNames
        Inherits TALMEBEX.Infrastructure.Interface.Constants.EventTopicNames

    End Class

End Namespace
