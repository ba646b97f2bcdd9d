' A discrepancy rule for a cluster and property: the discrepancy type with its names, a vacation
' type and deduction code, and an optional default tolerance.
Namespace Bayan.Entities.Extensions.Views.Setup.Attendance
    Public Class DiscrepanyRule
        Public Property ClusterCode() As String
        Public Property PropertyCode() As String
        Public Property DiscrepancyTypeID() As Integer
        Public Property DiscrepancyTypeName() As String
        Public Property DiscrepancyTypeNameAternate() As String
        Public Property VacationTypeCode() As String
        Public Property DeductionCode() As String
        Public Property DefaultTolerance() As Nullable(Of Integer)
    End Class
End Namespace
