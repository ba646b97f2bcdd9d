Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets

Namespace Daltedex.Business.PR

    ''' <summary>
    ''' Two accrual payment helpers that PR.AccrualPaymentsSheet and PR.AccrualPaymentVacations call and no file holds, written from those
    ''' calls and the accrual payment members beside them (PR.MonthlyAccrualPayments).
    ''' </summary>
    Partial Public Class PR

        ''' <summary>
        ''' The accrual payment sheet's default rows of the given employees for the vacation type
        ''' (PR.AccrualPaymentsSheet lists the employees whose AccruedDays is positive): one row per employee with the
        ''' vacation type and its names, the days accrued up to the month (GetAccruedDays) and
        ''' nothing paid yet.
        ''' </summary>
        Private Function GetEmployeesAccuralPaymentViewWithDefaultValue(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String,
                                                                         ByVal Employees As IQueryable(Of Employee), ByVal VacationTypeCode As String) As IQueryable(Of AccuralPayment)
            Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
            Return (From Employee In Employees.ToList
                    Select New AccuralPayment With {
                        .ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = Employee.EmployeeNumber,
                        .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName,
                        .EmployeeFullName = Employee.EmployeeFullName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                        .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                        .EmployeeStateCode = Employee.EmployeeStateCode, .UnitID = Employee.UnitID.GetValueOrDefault,
                        .BasicSalary = Employee.CurrentBasicSalary.GetValueOrDefault,
                        .VacationTypeCode = VacationTypeCode,
                        .VacationTypeName = If(VacationType IsNot Nothing, VacationType.VacationTypeName, Nothing),
                        .VacationTypeNameAlternate = If(VacationType IsNot Nothing, VacationType.VacationTypeNameAlternate, Nothing),
                        .VacationTypePayRate = If(VacationType IsNot Nothing, VacationType.PaidVacationFactor, Nothing),
                        .AccruedDays = GetAccruedDays(ClusterCode, PropertyCode, PayMonth, Employee.EmployeeNumber, VacationTypeCode, Employee.EmployeeStateCode, Employee.TerminationDate)}).AsQueryable
        End Function

        ''' <summary>
        ''' The salary an accrual payment's day rate is worked out from (PR.AccrualPaymentVacations checks the entered
        ''' rate against it): the employee's current basic salary plus the allowances that affect
        ''' vacation payment and run in the pay month (GetEmployeeSalary, mode "VAC").
        ''' </summary>
        Private Function GetEmployeeAccuralPaymentSalary(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Decimal
            Dim Employee As Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Return GetEmployeeSalary(Employee, PayMonth, "VAC")
        End Function

    End Class

End Namespace
