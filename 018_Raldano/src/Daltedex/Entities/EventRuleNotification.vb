' Describes one notification of an event rule, identified by event category, rule and notification
' IDs under a cluster and property, and says who should receive it. The recipient is given by
' optional criteria (property, occupation or occupation collection, role or role collection,
' designation, unit or unit collection), each with a matching navigation property. IsEmployee,
' RecursiveLevel and NotificationDays further shape the delivery.
Namespace Daltedex.Entities
Partial Public Class EventRuleNotification
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EventCategoryID As Integer
    Public Property RuleID As Integer
    Public Property NotificationID As Integer
    Public Property NotificationNumber As Integer
    Public Property RecipientPropertyCode As String
    Public Property RecipientOccupationCode As String
    ''' <summary>
    ''' Each Nullable recipient ID holds Nothing when that criterion is not set, so any mix of them
    ''' can be empty.
    ''' </summary>
    Public Property RecipientOccupationCollectionID As Nullable(Of Integer)
    Public Property RecipientRoleID As Nullable(Of Integer)
    Public Property RecipientRoleCollectionID As Nullable(Of Integer)
    Public Property RecipientDesignationID As Nullable(Of Integer)
    Public Property RecipientUnitID As Nullable(Of Integer)
    Public Property RecipientUnitCollectionID As Nullable(Of Integer)
    ''' <summary>
    ''' The explicit False initializer matches the Boolean default, so a new instance is not an
    ''' employee notification.
    ''' </summary>
    Public Property IsEmployee As Boolean = False
    Public Property RecursiveLevel As Nullable(Of Integer)
    Public Property NotificationDays As Nullable(Of Integer)

    Public Overridable Property RecipientAdminUnit As AdminUnit
    Public Overridable Property RecipientDesignation As Designation
    Public Overridable Property EventRule As EventRule
    Public Overridable Property RecipientOccupation As Occupation
    Public Overridable Property RecipientProperty As [Property]
    ''' <summary>
    ''' Three navigation properties share the SystemCollection type and are told apart only by their
    ''' names, so code that sets one must pick the right property.
    ''' </summary>
    Public Overridable Property RecipientOccupationCollection As SystemCollection
    Public Overridable Property RecipientUnitCollection As SystemCollection
    Public Overridable Property RecipientRoleCollection As SystemCollection
    Public Overridable Property RecipientRole As Role
End Class
End Namespace
