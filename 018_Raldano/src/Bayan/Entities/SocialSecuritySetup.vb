' Holds per-property social-security settings: Boolean switches that all start False on a new
' instance, optional working-day and salary limits that stay Nothing until set, and a rounding
' precision.
Namespace Bayan.Entities
Public Class SocialSecuritySetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property UseSocialSecurity As Boolean = False
    Public Property DeductionBasedOnWorkingDays As Boolean = False
    Public Property DeductionMinimumWorkingDays As Nullable(Of Integer)
    ''' <summary>
    ''' This is not nullable, so a new instance starts at 0 decimal places until a value is
    ''' assigned.
    ''' </summary>
    Public Property SalaryRoundingDecimals As Integer
    ''' <summary>
    ''' Nothing here or in MaximumSalary means no bound was recorded, which differs from a bound of
    ''' 0.
    ''' </summary>
    Public Property MinimumSalary As Nullable(Of Decimal)
    Public Property MaximumSalary As Nullable(Of Decimal)
    Public Property CalculateSalaryEveryMonth As Boolean = False
    Public Property SalaryCalculationBasedOnMonthlyPayrollCalculation As Boolean = False
    Public Property AskForCalculatingSalary As Boolean = False
    Public Property DeductForTerminatedEmployeeBeforeEndOfMonth As Boolean = False

    Public Property DeductForEmployeesHiredAndTerminatedinSameMonth As Boolean = False
    Public Property UseIncrementalCalculation As Boolean = False

    Public Overridable Property [Property] As [Property]
End Class
End Namespace
