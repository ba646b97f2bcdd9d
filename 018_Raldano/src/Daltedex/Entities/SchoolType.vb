' A school type per cluster and property, with a name and an alternate name. Its collections start
' as empty HashSets and hold the dependants, property allowances, property deductions and income
' tax family exemptions that refer to it, so a new instance never has a Nothing collection.
Namespace Daltedex.Entities
Public Class SchoolType
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property SchoolTypeCode As String
    Public Property SchoolTypeName As String
    Public Property SchoolTypeNameAlternate As String
    Public Overridable Property EmployeeDependants As ICollection(Of EmployeeDependant) = New HashSet(Of EmployeeDependant)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property IncomeTaxFamilyExemptions As ICollection(Of IncomeTaxFamilyExemption) = New HashSet(Of IncomeTaxFamilyExemption)
End Class
End Namespace
