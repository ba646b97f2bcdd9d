' Pairs an error code with a SessionID string and links back to that TKError.
Imports System

Namespace Daltedex.Entities
Partial Public Class TKErrorsArray
    Public Property ClusterCode As String
    Public Property TKErrorCode As Short
    Public Property SessionID As String

    Public Overridable Property TKError As TKError

End Class
End Namespace
