' Names a payroll calculation mode per cluster by integer ID and collects the main setups
' referring to it, starting as an empty collection.
Namespace Daltedex.Entities

Public Class PayrollCalculationMode

    Public Property ClusterCode As String
    Public Property CalculationModeID As Integer
    Public Property CalculationModeName As String
    Public Property CalculationModeNameAlternate As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property MainSetups As ICollection(Of MainSetup) = New HashSet(Of MainSetup)

End Class

End Namespace
