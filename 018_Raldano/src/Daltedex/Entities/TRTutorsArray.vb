' Pairs a tutor code with a SessionID string and links back to the tutor.
Namespace Daltedex.Entities
Public Class TRTutorsArray
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property TutorCode As String
    Public Property SessionID As String

    Public Overridable Property TRTutor As TRTutor
End Class
End Namespace
