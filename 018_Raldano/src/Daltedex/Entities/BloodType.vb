' One blood type code of a cluster; Employee links to it through BloodTypeCode and BloodType, and
' Cluster lists it in BloodTypes.
Namespace Daltedex.Entities
Public Class BloodType

    Public Property ClusterCode As String
    Public Property BloodTypeCode As String

#Region "Navigation Properties"

    Public Overridable Property Cluster As Cluster
    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)

#End Region

End Class
End Namespace
