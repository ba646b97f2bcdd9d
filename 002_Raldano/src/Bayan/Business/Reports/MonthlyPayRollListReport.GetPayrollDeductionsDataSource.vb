' Builds the deduction section of the monthly payroll list report as flat rows, one per employee
' pay month and deduction type. Payroll, employee, grade and occupation lists are first combined
' into a helper view narrowed by the report's FilterView. Each helper row is then paired with
' every deduction defined for the cluster and property. Recorded monthly amounts are attached with
' a left join, so a deduction type an employee did not have still yields a row with amount zero
' unless a hide option removes it. DataContext, ClusterCode, PropertyCode and
' ConsideredPayrollMonths must already be set on the report.
Imports Raldano.Core.Enumerations
Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn

Namespace Bayan.Business.Reports
Partial Public Class MonthlyPayRollListReport
    Inherits MonthlyPayrollBase

#Region "Data Source"

    ''' <summary>
    ''' HideZeroRecords drops every row of a helper row whose TotalDeductions is zero, while
    ''' HideZeroColumns drops each single row whose matched amount is missing or zero; with both
    ''' False the result has helper rows times deduction types rows.
    ''' </summary>
    Public Function GetPayrollDedutionsDataSouce(HideZeroColumns As Boolean, HideZeroRecords As Boolean) As IQueryable(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.MonthlyPayrollList.Payroll)
        ' Every row returned carries this code and the localized Deduction label, so consumers of
        ' the shared Payroll row shape can tell these rows apart by type.
        Dim RecordTypeCode = 10
        Dim RecordTypeName = Lexicon.GetLexiconText("Deduction")

        'Get Payroll list
        Dim _MonthlyPayrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
        Dim _Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
        Dim _Grades = ST.GetGrades(ClusterCode, PropertyCode)
        Dim _Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
        ' The helper rows supply employee names, pay month, currency details and TotalDeductions,
        ' which the deduction rows below copy unchanged.
        Dim _PayRollListHelperView = GetMonthlyPayrollListHelperView(_MonthlyPayrolls, _Employees, _Occupations, _Grades, Me.FilterView)

        'Get Monthly Payroll Deduction
        Dim Deductions = ST.GetDeductions(ClusterCode, PropertyCode).ToList()
        ' The same FilterView and payroll months are passed, so recorded amounts line up with the
        ' helper rows; ToList runs the query once so the join scans a fixed list.
        Dim _MonthlyPayrollDeduction = FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()

        ' Cross join with no condition: 3 helper rows and 4 deduction types give 12 candidate
        ' rows, each keeping the employee fields plus one deduction's code and names.
        Dim _EmployeeDeductions = From Employee In _PayRollListHelperView, Deduction In Deductions _
                          Select _
                              Employee.ClusterCode, _
                              Employee.PropertyCode, _
                              Employee.EmployeeShortName, _
                              Employee.EmployeeShortNameAlternate, _
                              Employee.EmployeeStandardName, _
                              Employee.EmployeeStandardNameAlternate, _
                              Employee.EmployeeFullName, _
                              Employee.EmployeeFullNameAlternate, _
                              Employee.EmployeeNumber, _
                              Employee.PayMonth, _
                              Employee.EmployeeUnitID, _
                              Employee.CurrencyCode, _
                              Employee.CurrencyName, _
                              Employee.CurrencyNameAlternate, _
                              Employee.CurrencyDecimals, _
                              Employee.CurrencyFormat, _
                              DetailCode = Deduction.DeductionCode, _
                              DetailName = Deduction.DeductionName, _
                              DetailNameAlternate = Deduction.DeductionNameAlternate, _
                              Employee.TotalDeductions

        ' Left join on employee number, pay month and deduction code; if an employee month has
        ' only D1 recorded at 50, its D2 to D4 rows get no match and Amount 0. A null TotalAmount
        ' counts as 0, and CBool makes any nonzero amount True, so HideZeroColumns keeps only the
        ' D1 row. When HideZeroColumns is False the match is never examined.
        Dim _Deduction = From EmployeeDeduction In _EmployeeDeductions _
                                Group Join MonthlyDeduction In _MonthlyPayrollDeduction _
                                                        On EmployeeDeduction.EmployeeNumber Equals MonthlyDeduction.EmployeeNumber _
                                                        And EmployeeDeduction.PayMonth Equals MonthlyDeduction.PayMonth _
                                                        And EmployeeDeduction.DetailCode Equals MonthlyDeduction.DeductionCode _
                                                            Into MonthlyDeductionGroup = Group _
                                From MonthlyDeduction In MonthlyDeductionGroup.DefaultIfEmpty() _
                                    Where _
                                            If(HideZeroRecords, EmployeeDeduction.TotalDeductions <> 0, True) And _
                                            If(HideZeroColumns = False, True, MonthlyDeduction IsNot Nothing AndAlso CBool(If(MonthlyDeduction.TotalAmount.HasValue, MonthlyDeduction.TotalAmount, 0))) _
                                Select New Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.MonthlyPayrollList.Payroll() With {
                                            .ClusterCode = EmployeeDeduction.ClusterCode,
                                            .PropertyCode = EmployeeDeduction.PropertyCode,
                                            .EmployeeNumber = EmployeeDeduction.EmployeeNumber,
                                            .EmployeeUnitID = EmployeeDeduction.EmployeeUnitID,
                                            .EmployeeShortName = EmployeeDeduction.EmployeeShortName,
                                            .EmployeeShortNameAlternate = EmployeeDeduction.EmployeeShortNameAlternate,
                                            .EmployeeStandardName = EmployeeDeduction.EmployeeStandardName,
                                            .EmployeeStandardNameAlternate = EmployeeDeduction.EmployeeStandardNameAlternate,
                                            .EmployeeFullName = EmployeeDeduction.EmployeeFullName,
                                            .EmployeeFullNameAlternate = EmployeeDeduction.EmployeeFullNameAlternate,
                                            .RecordTypeCode = RecordTypeCode,
                                            .RecordTypeName = RecordTypeName,
                                            .DetailCode = EmployeeDeduction.DetailCode,
                                            .DetailName = EmployeeDeduction.DetailName,
                                            .DetailNameAlternate = EmployeeDeduction.DetailNameAlternate,
                                            .CurrencyCode = EmployeeDeduction.CurrencyCode,
                                            .CurrencyName = EmployeeDeduction.CurrencyName,
                                            .CurrencyNameAlternate = EmployeeDeduction.CurrencyNameAlternate,
                                            .CurrencyDecimals = EmployeeDeduction.CurrencyDecimals,
                                            .Amount = If(
                                                MonthlyDeduction IsNot Nothing AndAlso MonthlyDeduction.TotalAmount.HasValue,
                                                MonthlyDeduction.TotalAmount.Value,
                                                0D),
                                            .PayMonth = EmployeeDeduction.PayMonth
                                        }
        ' The query is deferred, so the join and filters run only when the caller enumerates the
        ' result.
        Return _Deduction
    End Function

#End Region

End Class
End Namespace
