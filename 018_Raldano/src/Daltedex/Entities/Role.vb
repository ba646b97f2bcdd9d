' A role kept per cluster and property: its ID, names, flags and menu rights text, plus an Active
' switch, and the rows of other entities that point at it. Each collection starts as an empty
' HashSet, so a new role can take children before anything is loaded, and each set holds an item
' only once by that item's own equality.
Namespace Daltedex.Entities
Public Class Role
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RoleID As Integer
    Public Property RoleName As String
    Public Property RoleNameAlternate As String
    Public Property RoleDescription As String
    Public Property RoleFlags As String
    Public Property RoleMenuRights As String
    Public Property Active As Boolean
    ''' <summary>
    ''' The collections are Overridable, so a derived class can replace their getters; suffixes such
    ''' as _RecipientRoleID and _PostingRoleID tell apart two links of the same type, as with the
    ''' two WFRequestTypeSetup sets.
    ''' </summary>
    Public Overridable Property EmployeeRoles As ICollection(Of EmployeeRole) = New HashSet(Of EmployeeRole)
    Public Overridable Property EventRuleNotifications_RecipientRoleID As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property RoleSystemSettings As ICollection(Of RoleSystemSetting) = New HashSet(Of RoleSystemSetting)
    Public Overridable Property SystemCollectionRoles As ICollection(Of SystemCollectionRole) = New HashSet(Of SystemCollectionRole)
    Public Overridable Property UserPropertyRoles As ICollection(Of UserPropertyRole) = New HashSet(Of UserPropertyRole)
    Public Overridable Property WFNotificationRules_RecipientRoleID As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequestTypeRules As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    Public Overridable Property WFRequestTypeRuleSignatures As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)
    Public Overridable Property WFRequestTypeSetups_PostingRoleID As ICollection(Of WFRequestTypeSetup) = New HashSet(Of WFRequestTypeSetup)
    Public Overridable Property WFRequestTypeSetups_SignalingRoleID As ICollection(Of WFRequestTypeSetup) = New HashSet(Of WFRequestTypeSetup)
End Class
End Namespace
