' Describes one income tax exemption type at cluster level, ordered by ExemptionOrder. It lists
' the employee types it applies to and the monthly payroll tax calculations that use it.
Namespace Daltedex.Entities
Partial Public Class IncomeTaxExemptionType
    ''' <summary>
    ''' There is no PropertyCode, so each type is shared by all properties of the cluster.
    ''' </summary>
    Public Property ClusterCode As String
    Public Property ExemptionTypeID As Integer
    Public Property ExemptionTypeName As String
    Public Property ExemptionTypeNameAlternate As String
    Public Property ExemptionOrder As Integer

    Public Overridable Property Cluster As Cluster
    ''' <summary>
    ''' Both collections start as empty HashSets, so they are never Nothing on a new instance.
    ''' </summary>
    Public Overridable Property IncomeTaxExemptionEmployeeTypes As ICollection(Of IncomeTaxExemptionEmployeeType) = New HashSet(Of IncomeTaxExemptionEmployeeType)
    Public Overridable Property MonthlyPayrollTaxCalculations As ICollection(Of MonthlyPayrollTaxCalculation) = New HashSet(Of MonthlyPayrollTaxCalculation)

End Class
End Namespace
