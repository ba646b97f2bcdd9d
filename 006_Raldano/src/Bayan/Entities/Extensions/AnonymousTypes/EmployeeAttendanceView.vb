' Holds an employee's attendance snapshot: arrival date, expected departure, timekeeping hours,
' the status of the last attendance record, and the employee's current status.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class EmployeeAttendanceView
        Public Property ArrivalDate As Date?
        Public Property ExpectedDepartureDate As Date?
        Public Property TKHours As Decimal?
        Public Property LastAttendanceRecordStatus As Constants.AttendanceRecordStatus
        Public Property CurrentEmployeeStatus As Constants.CurrentEmployeeStatus

    End Class
End Namespace
