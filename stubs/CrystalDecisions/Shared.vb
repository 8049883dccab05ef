' Stand-in for CrystalDecisions.Shared (Crystal Reports, a report renderer, not to be had here):
' only the types the program names (as an attribute argument, a parameter type and an import).

Namespace [Shared]

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

    Public Class TableLogOnInfos
    End Class

End Namespace
