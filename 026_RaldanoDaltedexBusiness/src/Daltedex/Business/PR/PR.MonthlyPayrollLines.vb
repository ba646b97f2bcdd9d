' Follows the Bayan line's writer of the same name (025 Bayan/Business/PR/PR.MonthlyPayrollLines.vb) in Daltedex's types.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.PR

    ''' <summary>
    ''' The calculation steps' writer of an employee's monthly allowance and deduction lines.
    ''' A line is keyed by its code and the month it is for; the
    ''' calculated amount and days add to what earlier steps of the same run have posted (the run clears
    ''' them first, see ClearEmployeePreviousCalculationData), while the amount entered by hand
    ''' (AllowanceAmount, DeductionAmount) is kept. TotalAmount is the entered plus the calculated amount,
    ''' and the payroll's TotalAllowances and TotalDeductions are the sums of the lines' totals.
    ''' </summary>
    Partial Public Class PR

        Private Sub UpdateEmployeeMonthlyPayrollAllowance(ByVal Employee As Entities.Employee, ByVal MonthlyPayroll As Entities.MonthlyPayroll,
                                                          ByVal PayMonth As String, ByVal ForMonth As String, ByVal AllowanceCode As String,
                                                          ByVal OriginalAmount As Decimal?, ByVal CalculatedAmount As Decimal?,
                                                          ByVal CalculatedAllowanceDays As Decimal?, ByVal AllowanceDays As Decimal?, ByVal Commit As Boolean)

            Dim Line As MonthlyPayrollAllowance = MonthlyPayroll.MonthlyPayrollAllowances.FirstOrDefault(Function(A) A.AllowanceCode = AllowanceCode AndAlso A.PayMonth = PayMonth AndAlso A.ForMonth = ForMonth)
            If Line Is Nothing Then
                Line = New MonthlyPayrollAllowance With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode, .EmployeeNumber = Employee.EmployeeNumber,
                                                         .PayMonth = PayMonth, .ForMonth = ForMonth, .AllowanceCode = AllowanceCode,
                                                         .AllowanceAmount = 0, .CalculatedAmount = 0, .CalculatedAllowanceDays = 0, .AllowanceDays = 0}
                MonthlyPayroll.MonthlyPayrollAllowances.Add(Line)
            End If

            Line.CalculatedAmount = Line.CalculatedAmount.GetValueOrDefault + CalculatedAmount.GetValueOrDefault
            Line.CalculatedAllowanceDays = Line.CalculatedAllowanceDays.GetValueOrDefault + CalculatedAllowanceDays.GetValueOrDefault
            Line.AllowanceDays = Line.AllowanceDays.GetValueOrDefault + AllowanceDays.GetValueOrDefault
            If OriginalAmount.HasValue Then
                Line.OriginalAmount = Line.OriginalAmount.GetValueOrDefault + OriginalAmount.Value
            End If
            Line.TotalAmount = Line.AllowanceAmount.GetValueOrDefault + Line.CalculatedAmount.GetValueOrDefault

            MonthlyPayroll.TotalAllowances = MonthlyPayroll.MonthlyPayrollAllowances.Sum(Function(A) A.TotalAmount.GetValueOrDefault)

            SaveChanges(Commit)
        End Sub

        Private Sub UpdateEmployeeMonthlyPayrollDeduction(ByVal Employee As Entities.Employee, ByVal MonthlyPayroll As Entities.MonthlyPayroll,
                                                          ByVal PayMonth As String, ByVal ForMonth As String, ByVal DeductionCode As String,
                                                          ByVal CalculatedAmount As Decimal?, ByVal EmployerShareAmount As Decimal?,
                                                          ByVal CalculatedDeductionDays As Decimal?, ByVal DeductionDays As Decimal?, ByVal Commit As Boolean)

            Dim Line As MonthlyPayrollDeduction = MonthlyPayroll.MonthlyPayrollDeductions.FirstOrDefault(Function(D) D.DeductionCode = DeductionCode AndAlso D.PayMonth = PayMonth AndAlso D.ForMonth = ForMonth)
            If Line Is Nothing Then
                Line = New MonthlyPayrollDeduction With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode, .EmployeeNumber = Employee.EmployeeNumber,
                                                         .PayMonth = PayMonth, .ForMonth = ForMonth, .DeductionCode = DeductionCode,
                                                         .DeductionAmount = 0, .CalculatedAmount = 0, .EmployerShareAmount = 0, .CalculatedDeductionDays = 0, .DeductionDays = 0}
                MonthlyPayroll.MonthlyPayrollDeductions.Add(Line)
            End If

            Line.CalculatedAmount = Line.CalculatedAmount.GetValueOrDefault + CalculatedAmount.GetValueOrDefault
            Line.EmployerShareAmount = Line.EmployerShareAmount.GetValueOrDefault + EmployerShareAmount.GetValueOrDefault
            Line.CalculatedDeductionDays = Line.CalculatedDeductionDays.GetValueOrDefault + CalculatedDeductionDays.GetValueOrDefault
            Line.DeductionDays = Line.DeductionDays.GetValueOrDefault + DeductionDays.GetValueOrDefault
            Line.TotalAmount = Line.DeductionAmount.GetValueOrDefault + Line.CalculatedAmount.GetValueOrDefault

            MonthlyPayroll.TotalDeductions = MonthlyPayroll.MonthlyPayrollDeductions.Sum(Function(D) D.TotalAmount.GetValueOrDefault)

            SaveChanges(Commit)
        End Sub

    End Class

End Namespace
