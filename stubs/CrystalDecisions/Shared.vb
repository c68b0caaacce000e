' A stand-in for Crystal Reports (CrystalDecisions.Shared) written for this project.
' The program only names these types (a GetType in an attribute, a parameter type).

Namespace CrystalDecisions.Shared

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace
