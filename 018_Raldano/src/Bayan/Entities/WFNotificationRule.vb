' Describes a notification rule per property. It holds a request type, an event type and a
' ChangedToStateCode, the settings that pick its recipients, and a notification method. Each ID is
' paired with a navigation property of the matching type.
Namespace Bayan.Entities
Public Class WFNotificationRule
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleNumber As Integer
    Public Property RequestTypeID As Nullable(Of Integer)
    Public Property EventTypeID As Nullable(Of Integer)
    Public Property ChangedToStateCode As String
    ''' <summary>
    ''' Each recipient kind (actor, role, indirect actor) has an ID and a CollectionID, both
    ''' nullable. Either, both or neither can be set, and nothing here enforces a choice.
    ''' </summary>
    Public Property RecipientActorID As Nullable(Of Integer)
    Public Property RecipientActorCollectionID As Nullable(Of Integer)
    Public Property RecipientPropertyCode As String
    Public Property RecipientRoleID As Nullable(Of Integer)
    Public Property RecipientRoleCollectionID As Nullable(Of Integer)
    Public Property RecipientRecursiveLevel As Nullable(Of Integer)
    Public Property RecipientIndirectActorID As Nullable(Of Integer)
    Public Property RecipientIndirectActorCollectionID As Nullable(Of Integer)
    ''' <summary>
    ''' NotificationMethodID and RuleID are not nullable, so unset values read 0. The request, event
    ''' and recipient IDs, by contrast, are nullable.
    ''' </summary>
    Public Property NotificationMethodID As Integer
    Public Property RuleID As Integer
    Public Property NotificationDays As Nullable(Of Integer)
    Public Overridable Property NotificationMethod As NotificationMethod
    Public Overridable Property [Property] As [Property]
    ''' <summary>
    ''' RecipientProperty and [Property] are two separate [Property] references, sitting beside
    ''' RecipientPropertyCode and PropertyCode respectively.
    ''' </summary>
    Public Overridable Property RecipientProperty As [Property]
    Public Overridable Property RecipientActorCollection As SystemCollection
    Public Overridable Property RecipientRoleCollection As SystemCollection
    Public Overridable Property RecipientIndirectActorCollection As SystemCollection
    Public Overridable Property RecipientActor As WFRequestActor
    Public Overridable Property WFRequestEventType As WFRequestEventType
    Public Overridable Property WFRequestIndirectActor As WFRequestIndirectActor
    ''' <summary>
    ''' ChangeToState has a different name from ChangedToStateCode but sits beside it as a
    ''' WFRequestState reference.
    ''' </summary>
    Public Overridable Property ChangeToState As WFRequestState
    Public Overridable Property WFRequestType As WFRequestType
    Public Overridable Property RecipientRole As Role
End Class
End Namespace
