' An employee's attendance settings: default shift code, two optional off-day numbers and an
' off-days-per-month count, keyed like the other profile views.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Public Class AttendanceDetails
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DefaultShiftCode As String
    Public Property OffDay1 As Nullable(Of Integer)
    Public Property OffDay2 As Nullable(Of Integer)
    Public Property OffDaysPerMonth As Integer
End Class
End Namespace
