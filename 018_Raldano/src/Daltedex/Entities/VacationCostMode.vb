' Names a cost mode per cluster in a main and an alternate name, and lists the vacation types that
' use it.
Namespace Daltedex.Entities
Public Class VacationCostMode
    Public Property ClusterCode As String

    Public Property CostModeCode As String

    Public Property CostModeName As String

    Public Property CostModeNameAlternate As String

    Public Overridable Property Cluster As Cluster

    Public Overridable Property VacationTypes As ICollection(Of VacationType) = New HashSet(Of VacationType)
End Class
End Namespace
