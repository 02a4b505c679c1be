' Reuses the infrastructure CommandNames members unchanged under this project's own Constants
' namespace.
Namespace Constants

    Public Class CommandNames
        Inherits TALMEBEX.Infrastructure.Interface.Constants.CommandNames

    End Class

End Namespace
