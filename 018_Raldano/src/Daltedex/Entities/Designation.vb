' One designation of a cluster, numbered by DesignationID. A Domain refers to it through a
' Nullable DesignationID, and one with Nothing there refers to no designation. The other sets hold
' the requester rules, indirect actors, signature rules and event notifications that use it.
Namespace Daltedex.Entities
Public Class Designation
    Public Property ClusterCode As String
    Public Property DesignationID As Integer
    Public Property DesignationName As String
    Public Property DesignationNameAlternate As String
    Public Overridable Property Cluster As Cluster
    Public Overridable Property Domains As ICollection(Of Domain) = New HashSet(Of Domain)
    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequestIndirectActors As ICollection(Of WFRequestIndirectActor) = New HashSet(Of WFRequestIndirectActor)
    Public Overridable Property WFRequestTypeRuleSignatures As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)
    Public Overridable Property EventRuleNotifications As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)

End Class
End Namespace
