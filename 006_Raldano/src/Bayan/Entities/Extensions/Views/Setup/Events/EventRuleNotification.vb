' Data holder for one numbered notification under an event rule, keyed by cluster, property,
' category, rule and notification ID. Its recipient is described by a property, three item lists,
' an employee flag and nullable level, day and designation values.
Namespace Bayan.Entities.Extensions.Views.Setup.Events
    Public Class EventRuleNotification
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EventCategoryID As Integer
        Public Property RuleID As Integer
        Public Property NotificationID As Integer
        Public Property NotificationNumber As Integer
        'Recipient
        Public Property RecipientPropertyCode As String
        Public Property RecipientPropertyName As String
        Public Property RecipientPropertyNameAlternate As String
        ''' <summary>
        ''' The three Item_Collection properties have no initializer, so they are Nothing until a
        ''' caller assigns them.
        ''' </summary>
        Public Property RecipientAdminUnit_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property RecipientOccupation_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property RecipientRole_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property IsEmployee As Boolean

        Public Property RecursiveLevel As Nullable(Of Integer)
        Public Property NotificationDays As Nullable(Of Integer)
        Public Property RecipientDesignationID As Nullable(Of Integer)
    End Class
End Namespace
