' Names a workflow event type per cluster in main and alternate forms. It lists the events, e-mail
' template rules and notification rules that refer to it by EventTypeID.
Namespace Daltedex.Entities
Public Partial Class WFRequestEventType
    Public Property ClusterCode As String
    Public Property EventTypeID() As Integer
    Public Property EventTypeName() As String
    Public Property EventTypeNameAlternate As String
    Public Overridable Property Cluster() As Cluster
    Public Overridable Property WFRequestEvents() As ICollection(Of WFRequestEvent) = New HashSet(Of WFRequestEvent)
    Public Overridable Property WFEmailTemplateRules() As ICollection(Of WFEmailTemplateRule) = New HashSet(Of WFEmailTemplateRule)
    Public Overridable Property WFNotificationRules() As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
End Class
End Namespace
