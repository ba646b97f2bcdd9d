' For each property, links a request type to an optional posting role and an optional signaling
' role, each Nothing when unset. PostingRole and SignalingRole are the matching references.
Namespace Bayan.Entities
    Public Class WFRequestTypeSetup
        Public Property ClusterCode As String
        Public Property RequestTypeID As Int32
        Public Property PropertyCode As String

        Public Property PostingRoleID As Int32?
        Public Property SignalingRoleID As Int32?

        Public Overridable Property WFRequestType As WFRequestType
        Public Overridable Property PostingRole As Role
        Public Overridable Property SignalingRole As Role

    End Class
End Namespace
