' Defines a permission group per cluster and property by integer GroupID, with its flags and menu
' rights held as strings. It links to employees, user and employee properties, and per-system
' settings.
Namespace Daltedex.Entities
Public Class PermissionGroup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property GroupID As Integer
    Public Property GroupName As String
    Public Property GroupNameAlternate As String
    ''' <summary>
    ''' Both are plain strings, and nothing in this class parses or checks their contents.
    ''' </summary>
    Public Property GroupFlags As String
    Public Property GroupMenuRights As String


    Public Overridable Property Cluster As Cluster
    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)
    Public Overridable Property PermissionGroupSystemSettings As ICollection(Of PermissionGroupSystemSetting) = New HashSet(Of PermissionGroupSystemSetting)
    Public Overridable Property UserProperties As ICollection(Of UserProperty) = New HashSet(Of UserProperty)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmployeeProperties As ICollection(Of EmployeeProperty) = New HashSet(Of EmployeeProperty)
End Class

End Namespace
