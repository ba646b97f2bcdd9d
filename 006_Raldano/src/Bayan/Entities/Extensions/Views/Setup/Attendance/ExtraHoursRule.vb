' An extra hours rule for a cluster and property: a discrepancy type with its names, flags for
' adding to extra or attendance hours, and an optional default tolerance.
Namespace Bayan.Entities.Extensions.Views.Setup.Attendance
    Public Class ExtraHoursRule
        Public Property ClusterCode() As String
        Public Property PropertyCode() As String
        Public Property DiscrepancyTypeID() As Integer
        Public Property DiscrepancyTypeName() As String
        Public Property DiscrepancyTypeNameAternate() As String
        Public Property AddtoExtraHours() As Boolean
        Public Property AddtoAttendanceHours() As Boolean
        Public Property DefaultTolerance() As Nullable(Of Integer)

    End Class
End Namespace
