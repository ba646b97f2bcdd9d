' Defines a dependant relation in a cluster by code and names. It links the relation to the rows
' that depend on it: income tax family exemptions, MI class exceptions, property allowances and
' deductions, social security exemptions, dependant types and event rules.
Namespace Bayan.Entities
Public Class DependantRelation

#Region "Columns Mapping"
    Public Property ClusterCode As String
    Public Property DependantRelationCode As String
    Public Property DependantRelationName As String
    Public Property DependantRelationNameAlternate As String
#End Region

#Region "Relationship Mapping"

    Public Overridable Property Cluster As Cluster

    ''' <summary>
    ''' Each collection starts as an empty HashSet, so a new relation reports no related rows
    ''' instead of Nothing.
    ''' </summary>
    Public Overridable Property IncomeTaxFamilyExemptions As ICollection(Of IncomeTaxFamilyExemption) = New HashSet(Of IncomeTaxFamilyExemption)

    Public Overridable Property MIClassExceptions As ICollection(Of MIClassException) = New HashSet(Of MIClassException)

    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)

    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)

    Public Overridable Property SocialSecurityExemptions As ICollection(Of SocialSecurityExemption) = New HashSet(Of SocialSecurityExemption)

    Public Overridable Property DependantTypes As ICollection(Of DependantType) = New HashSet(Of DependantType)

    Public Overridable Property EventRules As ICollection(Of EventRule) = New HashSet(Of EventRule)
#End Region
End Class
End Namespace
