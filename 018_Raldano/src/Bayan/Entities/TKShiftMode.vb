' Lookup of shift modes per cluster. AttendanceSetups starts empty, so a new instance can take
' entries without a null check.
Namespace Bayan.Entities
Public Class TKShiftMode
    Public Property ClusterCode As String
    Public Property ShiftModeCode As String
    Public Property ShiftModeName As String
    Public Property ShiftModeNameAlternate As String

    Public Overridable Property AttendanceSetups As ICollection(Of AttendanceSetup) = New HashSet(Of AttendanceSetup)
    Public Overridable Property Cluster As Cluster

End Class
End Namespace
