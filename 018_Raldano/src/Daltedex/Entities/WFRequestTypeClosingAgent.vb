' Names a request type closing agent per cluster in main and alternate forms, and lists the
' request types linked to it.
Imports System
Imports System.Collections.Generic
Namespace Daltedex.Entities
Public Class WFRequestTypeClosingAgent
    Public Property ClusterCode As String
    Public Property ClosingAgentID As Int32
    Public Property ClosingAgentName As String
    Public Property ClosingAgentNameAlternate As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property WFRequestTypes As ICollection(Of WFRequestType) = New HashSet(Of WFRequestType)

End Class
End Namespace
