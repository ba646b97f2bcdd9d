' Tags one dependant type with a SessionID string, using its code and ClusterCode.
Namespace Daltedex.Entities
Public Class DependantTypesArray
    Public Property DependantTypeCode As String
    Public Property SessionID As String
    Public Property ClusterCode As String
    Public Overridable Property DependantType As DependantType
End Class
End Namespace
