' Gives a user access to one property under a permission group. It also owns that user's employee
' types, roles and units for the property.
Namespace Daltedex.Entities
Public Class UserProperty
    Public Property ClusterCode As String

    Public Property UserID As Integer

    Public Property PropertyCode As String

    Public Property GroupID As Integer

    Public Property UserFlags As String

    Public Property UserMenuRights As String

    Public Overridable Property PermissionGroup As PermissionGroup

    Public Overridable Property [Property] As [Property]

    ''' <summary>
    ''' Child collections start empty rather than Nothing, and their rows repeat this row's
    ''' ClusterCode, UserID and PropertyCode.
    ''' </summary>
    Public Overridable Property UserEmployeeTypes As ICollection(Of UserEmployeeType) = New HashSet(Of UserEmployeeType)

    Public Overridable Property User As User

    Public Overridable Property UserPropertyRoles As ICollection(Of UserPropertyRole) = New HashSet(Of UserPropertyRole)

    Public Overridable Property UserUnits As ICollection(Of UserUnit) = New HashSet(Of UserUnit)
End Class
End Namespace
