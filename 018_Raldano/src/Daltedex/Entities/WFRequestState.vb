' Names a workflow request state by code per cluster. It lists the requests, e-mail and
' notification rules that refer to it, and events in two separate collections.
Namespace Daltedex.Entities
Public Partial Class WFRequestState
    Public Property ClusterCode As String
    Public Property RequestStateCode() As String
    Public Property RequestStateName() As String
    Public Property RequestStateNameAlternate As String
    Public Overridable Property Cluster() As Cluster
    ''' <summary>
    ''' Events are split into two separate collections of the same type, by from-state and by
    ''' to-state, so one state can appear on both sides.
    ''' </summary>
    Public Overridable Property WFRequestEvents_FromStateCode() As ICollection(Of WFRequestEvent) = New HashSet(Of WFRequestEvent)
    Public Overridable Property WFRequestEvents_ToStateCode() As ICollection(Of WFRequestEvent) = New HashSet(Of WFRequestEvent)
    Public Overridable Property WFRequests() As ICollection(Of WFRequest) = New HashSet(Of WFRequest)
    Public Overridable Property WFEmailTemplateRules() As ICollection(Of WFEmailTemplateRule) = New HashSet(Of WFEmailTemplateRule)
    Public Overridable Property WFNotificationRules() As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
End Class
End Namespace
