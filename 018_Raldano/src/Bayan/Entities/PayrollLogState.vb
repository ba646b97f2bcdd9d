' A cluster-level payroll log state with a name and an alternate name, linked to the payroll log
' employee rows in that state.
Namespace Bayan.Entities
Public Class PayrollLogState
    Public Property ClusterCode As String
    Public Property StateID As Integer
    Public Property StateName As String
    Public Property StateNameAlternate As String

    Public Overridable Property PayrollLogEmployees As ICollection(Of PayrollLogEmployee) = New HashSet(Of PayrollLogEmployee)
End Class
End Namespace
