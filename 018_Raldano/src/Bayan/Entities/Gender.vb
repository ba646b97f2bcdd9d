' Lists a cluster's gender codes with a name and an alternate name, and exposes the rows in other
' tables that refer to a gender: employees, personal tax exemptions, property allowances and
' deductions, ScouterSetups, vacation types, dependant types and event rules.
Imports System
Imports System.Collections.Generic

Namespace Bayan.Entities
Public Class Gender
    Public Property ClusterCode As String
    Public Property GenderCode As String
    Public Property GenderName As String
    Public Property GenderNameAlternate As String

    Public Overridable Property Cluster As Cluster
    ''' <summary>
    ''' Each collection starts as an empty HashSet, so a newly built Gender can be enumerated or
    ''' added to without a null check, and each is Overridable so a derived type can replace it.
    ''' </summary>
    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)
    Public Overridable Property IncomeTaxPersonalExemptions As ICollection(Of IncomeTaxPersonalExemption) = New HashSet(Of IncomeTaxPersonalExemption)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)
    Public Overridable Property ScouterSetups As ICollection(Of ScouterSetup) = New HashSet(Of ScouterSetup)
    Public Overridable Property VacationTypes As ICollection(Of VacationType) = New HashSet(Of VacationType)
    Public Overridable Property DependantTypes As ICollection(Of DependantType) = New HashSet(Of DependantType)
    Public Overridable Property EventRules As ICollection(Of EventRule) = New HashSet(Of EventRule)

End Class
End Namespace
