' One system entry of a cluster, identified by a string SystemCode, with ShowInUserSystems
' starting True. The four settings collections hold permission-group, role, user and employee
' settings for this system; Employee also holds a set of the same EmployeeSystemSetting type.
Namespace Daltedex.Entities
Public Class DaltedexSystem

    Public Property ClusterCode As String
    Public Property SystemCode As String
    Public Property SystemName As String
    Public Property SystemNameAlternate As String
    Public Property ShowInUserSystems As Boolean = True


#Region "Navigation Properties"

    Public Overridable Property Cluster As Cluster
    Public Overridable Property PermissionGroupSystemSettings As ICollection(Of PermissionGroupSystemSetting) = New HashSet(Of PermissionGroupSystemSetting)
    Public Overridable Property RoleSystemSettings As ICollection(Of RoleSystemSetting) = New HashSet(Of RoleSystemSetting)
    Public Overridable Property UserSystemSettings As ICollection(Of UserSystemSetting) = New HashSet(Of UserSystemSetting)
    Public Overridable Property EmployeeSystemSettings As ICollection(Of EmployeeSystemSetting) = New HashSet(Of EmployeeSystemSetting)

#End Region

End Class
End Namespace
