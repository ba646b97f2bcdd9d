' One domain of a cluster. SystemCode and DesignationID are Nullable integers, where Nothing means
' unset, and Designation is the matching reference.
Namespace Daltedex.Entities
Public Class Domain
    Public Property ClusterCode As String
    Public Property DomainID As Int32
    Public Property DomainName As String
    Public Property DomainNameAlternate As String
    Public Property SystemCode As Nullable(Of Int32)
    Public Property DesignationID As Nullable(Of Int32)
    Public Overridable Property Cluster As Cluster
    Public Overridable Property Designation As Designation

End Class
End Namespace
