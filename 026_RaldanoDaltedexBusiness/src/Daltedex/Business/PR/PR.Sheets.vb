Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The allowance sheet of the given monthly allowance lines: one row per employee, with the
        ''' employee's payroll details of the month and the entered amount of each allowance under its
        ''' code (AllowancesList), as UpdateMonthlyAllowanceSheet (PR.MonthlyAllowancesSheet) reads the rows back.
        ''' </summary>
        Private Function CreateAllowanceSheet(ByVal MonthlyAllowances As IQueryable(Of MonthlyPayrollAllowance)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)
            Return (From Line In MonthlyAllowances.AsEnumerable
                    Group Line By Payroll = Line.MonthlyPayroll Into Lines = Group
                    Let Employee = Payroll.Employee
                    Select New Entities.Extensions.Views.Payroll.Sheets.Allowance With {
                        .ClusterCode = Payroll.ClusterCode, .PropertyCode = Payroll.PropertyCode, .PayMonth = Payroll.PayMonth,
                        .EmployeeNumber = Payroll.EmployeeNumber,
                        .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName,
                        .EmployeeFullName = Employee.EmployeeFullName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                        .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                        .UnitID = Payroll.UnitID.GetValueOrDefault, .BasicSalary = Payroll.BasicSalary.GetValueOrDefault,
                        .EmployeeStateCode = Employee.EmployeeStateCode, .SuspendSalary = Payroll.SuspendSalary.GetValueOrDefault,
                        .AllowancesList = Lines.GroupBy(Function(L) L.AllowanceCode).ToDictionary(Function(G) G.Key, Function(G) CType(G.Sum(Function(L) L.AllowanceAmount.GetValueOrDefault), Decimal?))}).ToList
        End Function

        ''' <summary>
        ''' The allowance sheet's counterpart of UpdateEmployeeMonthlyPayrollTotalDeductions (PR.SheetEmployeesAndMonthValidation):
        ''' the payroll row's TotalAllowances is rebuilt from the stored TotalAmount of the codes not on
        ''' the sheet, plus the sheet's entered values and the stored CalculatedAmount of its codes.
        ''' </summary>
        Private Sub UpdateEmployeeMonthlyPayrollTotalAllowances(ByVal MonthlyAllowanceSheet As Entities.Extensions.Views.Payroll.Sheets.Allowance,
                                                                ByVal Commit As Boolean)

            Dim EmployeeMonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(MonthlyAllowanceSheet.ClusterCode,
                                                                                     MonthlyAllowanceSheet.PropertyCode,
                                                                                     MonthlyAllowanceSheet.PayMonth,
                                                                                     MonthlyAllowanceSheet.EmployeeNumber)
            Dim SheetAllowanceCodes As List(Of String) = MonthlyAllowanceSheet.AllowancesList.Keys.ToList()
            Dim StoredAllowances = GetMonthlyPayrollAllowancesByEmployee(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode,
                                                                         MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.EmployeeNumber).ToList()

            Dim TotalForCurrentSheet = StoredAllowances.Where(Function(A) SheetAllowanceCodes.Contains(A.AllowanceCode)).Sum(Function(A) A.CalculatedAmount.GetValueOrDefault)
            Dim TotalForOtherSheets = StoredAllowances.Where(Function(A) Not SheetAllowanceCodes.Contains(A.AllowanceCode)).Sum(Function(A) A.TotalAmount.GetValueOrDefault)

            EmployeeMonthlyPayroll.TotalAllowances = TotalForOtherSheets + MonthlyAllowanceSheet.AllowancesList.Values.Sum(Function(V) V.GetValueOrDefault) + TotalForCurrentSheet

            Me.SaveChanges(Commit)

        End Sub

    End Class

End Namespace
