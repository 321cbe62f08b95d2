' Stand-in for the report engine's CrystalDecisions.Shared namespace.
Namespace [Shared]

    Public Class ExportOptions
    End Class

End Namespace
