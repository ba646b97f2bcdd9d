' These members of the HR business manager read overtime and payroll-month records through
' DataContext persistence classes and derive the inputs for overtime pay.
' GetEmployeeOvertimePayrollDays combines the employee, the payroll month from GetPayrollMonth,
' and the property and overtime setup from GetST into a day count. The allowance method narrows a
' monthly payroll's allowances to those whose codes are flagged as affecting overtime. The
' multi-row queries return IQueryable, so callers can add filters before the query runs.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Business.TK
Imports Raldano.Core.Framework.DesignPatterns
Imports Raldano.Bayan.Persistence
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements IHR

    ''' <summary>
    ''' Looks up one overtime record by cluster, property, date, document and employee;
    ''' SingleOrDefault gives Nothing when none match and throws when more than one does.
    ''' </summary>
    Private Function GetOvertime(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal OTDate As Date, _
                                 ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Overtime
        Return New Raldano.Bayan.Persistence.DBContext.OvertimePrst(DataContext).  _
            GetAll.Where(Function(Overtime) Overtime.ClusterCode = ClusterCode AndAlso _
                             Overtime.PropertyCode = Propertycode AndAlso _
                             Overtime.OTDate = OTDate AndAlso _
                             Overtime.DocumentNumber = DocumentNumber AndAlso _
                             Overtime.EmployeeNumber = EmployeeNumber).SingleOrDefault
    End Function

    Private Function GetOvertimewithCalculatedRateByPayrollMonth(ByVal ClusterCode As String,
                                                                 ByVal PropertyCode As String,
                                                                 ByVal PayMonth As String) As IQueryable(Of Overtime)


        ' Keeps only the rows of the month's overtime sheet whose Fixed flag is False.
        Return GetOvertimeSheetByPayrollMonth(ClusterCode, PropertyCode, PayMonth).Where(Function(X) X.Fixed = False)
    End Function

    Private Function GetEmployeeOvertimePayrollDays(ByVal ClusterCode As String, _
                                      ByVal PropertyCode As String, _
                                      ByVal EmployeeNumber As String, _
                                      ByVal pmPayMonth As String) As Decimal

        ' Employee is only used in month-days mode "4", but it is still loaded for every call.
        Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode).  _
            FirstOrDefault(Function(p) p.PayMonth = pmPayMonth)

        Dim MonthDaysModeCode As String = GetST.GetProperty(ClusterCode, PropertyCode).MainSetup.MonthDaysModeCode

        Dim ProperMonthsOTDays As Decimal
        Dim FixedOvertimeDays As Decimal? = GetST.GetOvertimeSetup(ClusterCode, PropertyCode).FixedOvertimeDays

        ' A configured FixedOvertimeDays wins over the payroll month's day count, even when no
        ' payroll month matches pmPayMonth.
        If FixedOvertimeDays.HasValue Then
            ProperMonthsOTDays = FixedOvertimeDays
        Else
            If PayrollMonth IsNot Nothing Then
                Select Case MonthDaysModeCode
                    ' Mode "4" takes off the employee's monthly off days: 30 payroll days with 4
                    ' off days gives 26.
                    Case "4"
                        ProperMonthsOTDays = PayrollMonth.MonthPayrollDays - Employee.OffDaysPerMonth

                    Case Else
                        ProperMonthsOTDays = PayrollMonth.MonthPayrollDays
                End Select
            Else
                ' With no fixed days and no payroll month for pmPayMonth, the result is 0 rather
                ' than an error.
                ProperMonthsOTDays = 0
            End If
        End If

        Return ProperMonthsOTDays
    End Function
    Private Function GetMonthlyPayrollAllowancesAffectOvertimeCalculation(ByVal Employee As Employee,
                                                                          ByVal EmployeeMonthlyPayroll As MonthlyPayroll,ByVal PayMonth As String) As List(Of MonthlyPayrollAllowance)

        Dim OTAffectingAllowances As List(Of String)
        OTAffectingAllowances = (From Allowance In GetST().GetAllowances(Employee.ClusterCode, Employee.PropertyCode)
                                 Where Allowance.AffectsOTCalculation = True
                                 Select Allowance.AllowanceCode).ToList

        If EmployeeMonthlyPayroll IsNot Nothing Then
            Dim FileterOtAllowance As IEnumerable(Of MonthlyPayrollAllowance)
            ' An allowance is kept when its code is in the overtime-affecting list and its
            ' PayMonth equals the requested month; And evaluates both comparisons.
            FileterOtAllowance = EmployeeMonthlyPayroll.MonthlyPayrollAllowances.Where(Function(X) OTAffectingAllowances.Exists(Function(Y) X.AllowanceCode.Equals(Y) And
                                                                                                                                        X.PayMonth.Equals(PayMonth)))
            Return FileterOtAllowance.ToList
        Else
            ' A missing payroll gives an empty list rather than Nothing, so callers can loop over
            ' the result without a null check.
            Return New List(Of MonthlyPayrollAllowance)
        End If
    End Function

    Public Function GetPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of PayrollMonth) Implements IHR.GetPayrollMonth
        ' Results are ordered by FirstDate, so FirstOrDefault in GetEmployeeOvertimePayrollDays
        ' takes the earliest row whose PayMonth matches.
        Return New Raldano.Bayan.Persistence.DBContext.PayrollMonthPrst(DataContext).  _
            GetAll.Where(Function(PM) PM.ClusterCode = pmClusterCode And _
                             PM.PropertyCode = pmPropertyCode).OrderBy(Function(PM) PM.FirstDate)
    End Function


End Class
End Namespace
