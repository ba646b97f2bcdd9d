' Names a request type impact per cluster in main and alternate forms, and lists the request types
' linked to it.
Imports System
Imports System.Collections.Generic
Namespace Daltedex.Entities
Public Class WFRequestTypeImpact
    Public Property ClusterCode As String
    Public Property ImpactID As Int32
    Public Property ImpactName As String
    Public Property ImpactNameAlternate As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property WFRequestTypes As ICollection(Of WFRequestType) = New HashSet(Of WFRequestType)

End Class
End Namespace
