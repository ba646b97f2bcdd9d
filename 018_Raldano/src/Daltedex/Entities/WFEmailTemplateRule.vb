' Chooses an e-mail template by rule number for one property. The rule may be narrowed to an event
' type, a request type and a target request state.
Namespace Daltedex.Entities
Public Class WFEmailTemplateRule
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleID As Integer 

    Public Property RuleNumber As Integer 

    ''' <summary>
    ''' Integer? lets a rule leave the event type or the request type unset. TemplateID below is
    ''' always required.
    ''' </summary>
    Public Property EventTypeID As Integer?

    Public Property RequestTypeID As Integer?

    Public Property ChangeToStateCode As String 

    Public Property TemplateID As Integer 
    Public Overridable Property [Property] As [Property]
    Public Overridable Property WFEmailTemplate As WFEmailTemplate
    Public Overridable Property WFRequestEventType As WFRequestEventType

    Public Overridable Property ChangeToState As WFRequestState
    Public Overridable Property WFRequestType As WFRequestType

End Class
End Namespace
