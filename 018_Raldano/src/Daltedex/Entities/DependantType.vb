' One dependant type of a cluster, tied to a Gender and a DependantRelation both by code and by
' reference. The codes and the references are separate members, so setting GenderCode does not
' change Gender. Eight collections list the rows that use the type, such as EmployeeDependants,
' MIClassDependants and EventRules, and each starts as an empty HashSet.
Namespace Daltedex.Entities
Public Class DependantType
    Public Property ClusterCode As String
    Public Property DependantTypeCode As String
    Public Property DependantTypeName As String
    Public Property DependantTypeNameAlternate As String
    Public Property GenderCode As String
    Public Property DependantRelationCode As String
    Public Overridable Property Cluster As Cluster
    Public Overridable Property DependantRelation As DependantRelation
    Public Overridable Property Gender As Gender
    ''' <summary>
    ''' DependantTypesArray rows repeat DependantTypeCode and ClusterCode alongside a SessionID.
    ''' </summary>
    Public Overridable Property DependantTypesArrays As ICollection(Of DependantTypesArray) = New HashSet(Of DependantTypesArray)
    Public Overridable Property EmployeeDependants As ICollection(Of EmployeeDependant) = New HashSet(Of EmployeeDependant)
    Public Overridable Property IncomeTaxFamilyExemptions As ICollection(Of IncomeTaxFamilyExemption) = New HashSet(Of IncomeTaxFamilyExemption)
    Public Overridable Property MIClassDependants As ICollection(Of MIClassDependant) = New HashSet(Of MIClassDependant)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)
    Public Overridable Property SocialSecurityExemptions As ICollection(Of SocialSecurityExemption) = New HashSet(Of SocialSecurityExemption)
    Public Overridable Property EventRules As ICollection(Of EventRule) = New HashSet(Of EventRule)

End Class
End Namespace
