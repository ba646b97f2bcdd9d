' Names a T-code source in a cluster, with an alternate name, and lists the T-code setups that
' refer to it.
Namespace Bayan.Entities
Public Class BOTCodeSource
    Public Property ClusterCode As String
    Public Property TCodeSourceID As Integer
    Public Property TCodeSourceName As String
    Public Property TCodeSourceNameAlternate As String
    ''' <summary>
    ''' Starts as an empty HashSet, so a new source can take setups at once without a Nothing check.
    ''' </summary>
    Public Overridable Property BOTCodeSetups As ICollection(Of BOTCodeSetup) = New HashSet(Of BOTCodeSetup)
    Public Overridable Property Cluster As Cluster
End Class
End Namespace
