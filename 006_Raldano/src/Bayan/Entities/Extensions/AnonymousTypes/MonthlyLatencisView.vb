' A plain data holder for one monthly latency row. It holds the site and employee codes, the hour
' totals, the approval state and the pay month. It has no logic of its own: callers fill its
' properties and read them back.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class MonthlyLatencisView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeName As String
        ''' <summary>
        ''' Each hour measure is kept twice, once as display text and once as a nullable decimal,
        ''' and nothing in this class keeps the two in step.
        ''' </summary>
        Public Property TotalHours As String
        Public Property TotalHoursInDecimal As Decimal?
        Public Property EarlyDepartureHoursInDecimal As Decimal?
        Public Property EarlyDepartureHours As String
        Public Property LateArrivalHoursInDecimal As Decimal?
        Public Property LateArrivalHours As String
        Public Property SkipHoursInDecimal As Decimal?
        Public Property SkipHours As String
        Public Property DeductedHoursInDecimal As Decimal?
        Public Property DeductedHours As String
        Public Property ApprovedOn As Date?
        Public Property ApprovedBy As String
        Public Property Approved As Boolean
        Public Property PayMonth As String
        Public Property EmployeeStateCode As String
        Public Property SuspendSalary As Boolean
        Public Property OnVacation As Boolean
        Public Property DutyDayName As String
        ''' <summary>
        ''' The Sum_ totals are nullable, so a total that was never set reads as Nothing rather than
        ''' zero.
        ''' </summary>
        Public Property Sum_LateCome As Decimal?
        Public Property Sum_EarlyLeave As Decimal?
        Public Property Sum_Outing As Decimal?
        Public Property Sum_LateComePenaltyHours As Decimal?
        Public Property Sum_EarlyLeavePenaltyHours As Decimal?
        Public Property Sum_TotalPenaltyHours As Decimal?
        Public Property Sum_OffDayWork As Decimal?
    End Class
End Namespace
