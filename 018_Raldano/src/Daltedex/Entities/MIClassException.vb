' Holds one numbered exception rule of an MIClass for a dependant relation, with an optional
' dependant number base, an optional discount percent and a FullyCoveredByEmployee flag.
Namespace Daltedex.Entities
Public Class MIClassException

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property MIClassCode As String
    Public Property RuleNumber As Integer

    Public Property DependantRelationCode As String
    ''' <summary>
    ''' Integer? and Decimal? are Nullable, so Nothing means the value is not set.
    ''' </summary>
    Public Property DependantNumberBase As Integer?
    Public Property DiscountPercent As Decimal?
    Public Property FullyCoveredByEmployee As Boolean = False

    Overridable Property MIClass As MIClass
    Overridable Property DependantRelation As DependantRelation

End Class
End Namespace
