' Reuses the infrastructure WorkspaceNames members unchanged under this project's own Constants
' namespace.
Namespace Constants

    Public Class WorkspaceNames
        Inherits TALMEBEX.Infrastructure.Interface.Constants.WorkspaceNames

    End Class

End Namespace
