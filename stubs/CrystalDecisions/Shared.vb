' Stands in for the Crystal Reports runtime (shared types the report classes name).
Namespace CrystalDecisions.Shared

    Public Interface IParameterField
        ReadOnly Property Name As String
    End Interface

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace
