Namespace Daltedex.Entities
Public Class EmployeeVacation
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property AdjustmentFlag As String
    Public Property StartDate As Date
    ''' <summary>
    ''' Nothing means the leave has no end date recorded, so date arithmetic must handle a missing
    ''' EndDate.
    ''' </summary>
    Public Property EndDate As Nullable(Of Date)
    Public Property VacationDays As Decimal
    Public Property VacationDescription As String
    ''' <summary>
    ''' Flags start False on new instances, so a new record is neither credited nor posted until
    ''' set.
    ''' </summary>
    Public Property Credit As Boolean = False
    Public Property DocumentNumber As String
    Public Property AddedBySystem As Boolean = False
    Public Property AddedByTK As Boolean = False
    Public Property TKPostingID As Nullable(Of Integer)
    Public Property Posted As Boolean = False
    Public Property PayMonth As String
    ''' <summary>
    ''' Nullable ids mean these links are optional; Nothing leaves the related record unset.
    ''' </summary>
    Public Property WFRequestID As Nullable(Of Long)
    Public Property PrepaymentID As Nullable(Of Integer)
    Public Property VacationAmount As Nullable(Of Decimal)

    ''' <summary>
    ''' Navigations are Overridable so Entity Framework can lazy-load them through proxies.
    ''' </summary>
    Public Overridable Property Employee As Employee
    Public Overridable Property VacationType As VacationType
    Public Overridable Property WFRequest As WFRequest
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property TKPosting As TKPosting
    Public Overridable Property EmployeePrepayment As EmployeePrepayment
    Public Overridable Property VacationAdjustmentFlag As VacationAdjustmentFlag

    ''' <summary>
    ''' Days is VacationDays and MovementDate is StartDate under the names payroll code reads.
    ''' </summary>
    Public ReadOnly Property Days As Decimal
        Get
            Return VacationDays
        End Get
    End Property

    Public ReadOnly Property MovementDate As Date
        Get
            Return StartDate
        End Get
    End Property

    ''' <summary>
    ''' The allowance links of this vacation's type.
    ''' </summary>
    <System.Runtime.Serialization.IgnoreDataMember>
    Public ReadOnly Property AllowanceVacationTypes As ICollection(Of AllowanceVacationType)
        Get
            Return VacationType.AllowanceVacationTypes
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.RecurringAllowancesByPayrollMonth.vb.
    Public Property ExceedingEntitlementOnly As Boolean
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property DaysOffCount As Nullable(Of Decimal)
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property StartHalfDayOffCount As Nullable(Of Decimal)
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property EndHalfDayOffCount As Nullable(Of Decimal)
    ''' <summary>
    ''' The key values of this vacation in key order (ClusterCode, PropertyCode, EmployeeNumber,
    ''' VacationTypeCode, AdjustmentFlag, StartDate), as DbSet.Find takes them.
    ''' </summary>
    Public ReadOnly Property VacationTicketKey As Object()
        Get
            Return New Object() {ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, AdjustmentFlag, StartDate}
        End Get
    End Property
    ''' <summary>
    ''' The payroll day counts of this vacation (PR.RecurringAllowancesByPayrollMonth). The vacation runs over the calendar days
    ''' StartDate to EndDate, of which VacationDays are working days; the rest are off days. A part
    ''' of the vacation counts its share of the working days (calendar days of the part times
    ''' VacationDays over the vacation's calendar days). A vacation without an EndDate has no known
    ''' days after a date. Lexicon is the display name of a vacation for messages; it is not used
    ''' in the counts.
    ''' </summary>
    Private Function CalendarDays(ByVal FromDate As Date, ByVal ToDate As Date) As Decimal
        If Not EndDate.HasValue Then Return 0
        Dim First As Date = If(StartDate.Date > FromDate.Date, StartDate.Date, FromDate.Date)
        Dim Last As Date = If(EndDate.Value.Date < ToDate.Date, EndDate.Value.Date, ToDate.Date)
        Return Math.Max(0, CDec((Last - First).TotalDays) + 1)
    End Function

    Private Function WorkingDays(ByVal FromDate As Date, ByVal ToDate As Date) As Decimal
        Dim AllDays As Decimal = CalendarDays(StartDate, If(EndDate, StartDate))
        If AllDays = 0 Then Return 0
        Return CalendarDays(FromDate, ToDate) * VacationDays / AllDays
    End Function

    ''' <summary>
    ''' The working days of this vacation inside its payroll month's vacation period (StartDate to
    ''' EndDate of PayrollMonth); all its working days when the month is not loaded.
    ''' </summary>
    Public Function GetPayrollMonthVacationDaysExcludingOffDays(ByVal Lexicon As String) As Decimal
        If PayrollMonth Is Nothing Then Return VacationDays
        Return WorkingDays(PayrollMonth.StartDate, PayrollMonth.EndDate)
    End Function

    ''' <summary>
    ''' The working days from FromDate (a period's start) to the vacation's end; Nothing without an EndDate.
    ''' </summary>
    Public Function GetPayrollMonthExceedingEntitlementVacationDaysFromMonthStartExcludingOffDays(ByVal Lexicon As String, ByVal FromDate As Date) As Decimal?
        If Not EndDate.HasValue Then Return Nothing
        Return WorkingDays(FromDate, EndDate.Value)
    End Function

    ''' <summary>
    ''' The working days from the vacation's start to ToDate (a period's end); Nothing without an EndDate.
    ''' </summary>
    Public Function GetPayrollMonthExceedingEntitlementVacationDaysToMonthEndExcludingOffDays(ByVal Lexicon As String, ByVal ToDate As Date) As Decimal?
        If Not EndDate.HasValue Then Return Nothing
        Return WorkingDays(StartDate, ToDate)
    End Function

    ''' <summary>
    ''' Whether this vacation's type reduces AllowanceCode (one of its type's allowance links names the
    ''' allowance), for VacationTypeCode or, when that is Nothing, any type.
    ''' </summary>
    Private Function AffectsAllowance(ByVal AllowanceCode As String, ByVal VacationTypeCode As String) As Boolean
        Return (VacationTypeCode Is Nothing OrElse Me.VacationTypeCode = VacationTypeCode) AndAlso
               VacationType IsNot Nothing AndAlso AllowanceVacationTypes.Any(Function(A) A.AllowanceCode = AllowanceCode)
    End Function

    ''' <summary>
    ''' The days of this vacation after VacationPeriodEndDate that reduce the allowance in the next
    ''' month (its open balance): its working days after that date, or, when Credit is set, all its
    ''' calendar days after it (off days included). 0 when the vacation does not affect the allowance.
    ''' HRCal is the calculating business manager; MonthDaysModeCode and AccruedVacationsOnOffDaysPaid
    ''' are already folded into Credit by the caller.
    ''' </summary>
    Public Function GetPayrollMonthVacationDaysAffectingAllowanceForOpenBalance(ByVal AllowanceCode As String, ByVal VacationTypeCode As String, ByVal MonthDaysModeCode As String, ByVal AccruedVacationsOnOffDaysPaid As Boolean, ByVal VacationPeriodEndDate As Date, ByVal Lexicon As String, ByVal HRCal As Object, ByVal Credit As Boolean) As Decimal
        If Not AffectsAllowance(AllowanceCode, VacationTypeCode) OrElse Not EndDate.HasValue Then Return 0
        Dim AfterPeriod As Date = VacationPeriodEndDate.AddDays(1)
        If Credit Then Return CalendarDays(AfterPeriod, EndDate.Value)
        Return WorkingDays(AfterPeriod, EndDate.Value)
    End Function

    ''' <summary>
    ''' The off days of this vacation after VacationPeriodEndDate that reduce the allowance in the next
    ''' month: counted only when Credit is set (its calendar days after that date less its working
    ''' days); 0 otherwise, or when the vacation does not affect the allowance.
    ''' </summary>
    Public Function GetPayrollMonthVacationOffDaysAffectingAllowanceForOpenBalance(ByVal AllowanceCode As String, ByVal VacationTypeCode As String, ByVal MonthDaysModeCode As String, ByVal AccruedVacationsOnOffDaysPaid As Boolean, ByVal VacationPeriodEndDate As Date, ByVal Lexicon As String, ByVal HRCal As Object, ByVal Credit As Boolean) As Decimal
        If Not Credit OrElse Not AffectsAllowance(AllowanceCode, VacationTypeCode) OrElse Not EndDate.HasValue Then Return 0
        Dim AfterPeriod As Date = VacationPeriodEndDate.AddDays(1)
        Return CalendarDays(AfterPeriod, EndDate.Value) - WorkingDays(AfterPeriod, EndDate.Value)
    End Function
End Class
End Namespace
