' Stores one numbered exemption rule for a cluster and property that combines an allowance code
' with a dependant relation code and a dependant type code. MaximumCount and
' MaximumExemptionAmount are nullable, so Nothing means no value was recorded, which is different
' from a limit of zero.
Namespace Bayan.Entities
Public Class SocialSecurityExemption
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property RuleNumber() As Integer
    Public Property AllowanceCode() As String
    Public Property DependantRelationCode() As String
    Public Property DependantTypeCode() As String
    Public Property MaximumCount() As Nullable(Of Integer)
    Public Property MaximumExemptionAmount() As Nullable(Of Decimal)
    Public Overridable Property Allowance() As Allowance
    Public Overridable Property DependantRelation() As DependantRelation
    Public Overridable Property [Property]() As [Property]
    Public Overridable Property DependantType() As DependantType

End Class
End Namespace
