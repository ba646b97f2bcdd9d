' Names a payment duration per cluster by code and links it to the employee types and income tax
' slices that use it, both starting as empty collections.
Namespace Daltedex.Entities

Public Class PaymentDuration

    Public Property ClusterCode As String
    Public Property PaymentDurationCode As String
    Public Property PaymentDurationName As String
    Public Property PaymentDurationNameAlternate As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property EmployeeTypes As ICollection(Of EmployeeType) = New HashSet(Of EmployeeType)
    Public Overridable Property IncomeTaxSlices As ICollection(Of IncomeTaxSlice) = New HashSet(Of IncomeTaxSlice)

End Class

End Namespace
