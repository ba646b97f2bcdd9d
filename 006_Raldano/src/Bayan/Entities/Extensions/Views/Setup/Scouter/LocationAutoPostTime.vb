' Holds one auto-post time of day, as a non-nullable TimeSpan, for a location in a cluster.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter

    Public Class LocationAutoPostTime
        Public Property ClusterCode As String
        Public Property LocationID As Integer
        Public Property AutoPostTime As TimeSpan
    End Class

End Namespace
