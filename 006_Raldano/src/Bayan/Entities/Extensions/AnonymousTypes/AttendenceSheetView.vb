' A property-only data holder for one attendance sheet row: employee identity and state, approval
' and posting flags, shift and vacation codes, and hour amounts split by category. It has no
' behavior, so callers fill it and read it. Apart from VacationAddedByHR, every flag and hour
' amount is nullable, which keeps an unset value distinct from False or zero.
Imports System.Runtime.CompilerServices

Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class AttendenceSheetView
        Public Property EmployeeNumber As String
        Public Property EmployeeName As String
        Public Property EmployeeNameAlternate As String
        Public Property EmployeeStateCode As String
        Public Property ApprovedBy As Integer?
        Public Property Posted As Boolean?
        Public Property Approved As Boolean?
        Public Property OTPosted As Boolean?
        Public Property Comments As String
        Public Property SuspendSalary As Boolean?
        Public Property OnVacation As Boolean?
        ''' <summary>
        ''' Not nullable, so when it is never set it holds Date's default value.
        ''' </summary>
        Public Property StartDate As Date
        Public Property TerminationDate As Date?
        Public Property ShiftCode As String
        Public Property VacationTypeCode As String
        Public Property ScheduledVacationTypeCode As String
        Public Property LateArrivalHours As Decimal?
        Public Property SkipHours As Decimal?
        Public Property EarlyDepartureHours As Decimal?
        Public Property LateDepartureHours As Decimal?
        Public Property EarlyArrivalHours As Decimal?
        Public Property OTHours As Decimal?
        Public Property ExtraHours As Decimal?
        Public Property ExtendedHours As Decimal?
        Public Property ScheduledHours As Decimal?
        Public Property DeductedHours As Decimal?
        Public Property TKHours As Decimal?
        Public Property ApprovedHours As Decimal?
        Public Property TotalLeaveHours As Decimal?
        Public Property PreShiftHours As Decimal?
        Public Property PostShiftHours As Decimal?
        Public Property CreditVacationTypeCode As String
        Public Property ArrivalDate As Date?
        Public Property DepartureDate As Date?
        ''' <summary>
        ''' Also not nullable, unlike ArrivalDate and DepartureDate.
        ''' </summary>
        Public Property TkDate As Date
        Public Property OffDay1 As Integer?
        Public Property OffDay2 As Integer?
        ''' <summary>
        ''' This is the only property with an initializer, and the only Boolean flag that is not
        ''' nullable, so it reads False unless set.
        ''' </summary>
        Public Property VacationAddedByHR As Boolean = False


    End Class

End Namespace
