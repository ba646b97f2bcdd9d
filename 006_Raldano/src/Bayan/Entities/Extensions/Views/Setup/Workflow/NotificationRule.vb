' Carries one notification rule as a flat view with no logic: scope codes, the rule's ID and
' number, and the event type, request type and target state it is keyed to, each paired with a
' name and alternate name.
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Workflow
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.General

Namespace Bayan.Entities.Extensions.Views.Setup.Workflow
    Public Class NotificationRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RuleID As Integer
        Public Property RuleNumber As Integer
        ''' <summary>
        ''' Nullable, like RequestTypeID, RecipientRecursiveLevel and NotificationDays, so any of
        ''' these may be Nothing, while RuleID and RuleNumber always hold a value.
        ''' </summary>
        Public Property EventTypeID As Integer?
        Public Property EventTypeName As String
        Public Property EventTypeNameAlternate As String
        Public Property RequestTypeID As Integer?
        Public Property RequestTypeName As String
        Public Property RequestTypeNameAlternate As String
        Public Property ChangedToStateCode As String
        Public Property ChangedToStateName As String
        Public Property ChangedToStateNameAlternate As String
        Public Property RecipientPropertyCode As String

        ''' <summary>
        ''' Recipients sit in three separate collections beside RecipientPropertyCode; none is
        ''' created here, so each is Nothing until assigned.
        ''' </summary>
        Public Property RecipientActor_Collection As Item_Collection
        Public Property RecipientRole_Collection As Item_Collection
        Public Property RecipientIndirectActor_Collection As Item_Collection
        Public Property RecipientRecursiveLevel As Integer?
        Public Property NotificationDays As Integer?
    End Class
End Namespace
