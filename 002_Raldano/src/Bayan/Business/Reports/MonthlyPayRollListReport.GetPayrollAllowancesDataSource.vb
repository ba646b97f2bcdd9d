' Builds the allowance rows of the monthly payroll list report, one per employee-month and
' allowance definition. A helper view of payroll and employee data is cross-joined with every
' allowance definition and then left-joined to the recorded monthly amounts. The allowance type
' and two hide flags filter the result. The query is returned unenumerated, so the filters run
' only when the caller reads it.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll

Namespace Bayan.Business.Reports

Partial Public Class MonthlyPayRollListReport
	Inherits MonthlyPayrollBase


	''' <summary>
	''' Every source below is scoped by the class's ClusterCode, PropertyCode,
	''' ConsideredPayrollMonths and FilterView, so these decide which employees and months appear.
	''' </summary>
	Public Function GetPayrollAllowancesDataSource(AllowanceType As AllowanceType, HideZeroColumns As Boolean, HideZeroRecords As Boolean) As IQueryable(Of MonthlyPayrollList.Payroll)

		' Each output row gets this record type code and the localized "Allowance" label as its
		' record type.
		Dim AllowanceRecordTypeCode As Integer = 7
		Dim AllowanceRecordTypeName = Lexicon.GetLexiconText("Allowance")
		Dim MonthlyPayrolls = GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
		Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
		Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
		Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
		' The helper rows supply employee number, pay month, names, currency and the
		' TotalAllowances and TotalInkindAllowances figures used by the HideZeroRecords test.
		Dim MonthlyPayrollView = GetMonthlyPayrollListHelperView(MonthlyPayrolls, Employees, Occupations, Grades, FilterView)
		Dim VariableAllowances = ST.GetAllowances(ClusterCode, PropertyCode).ToList()
		Dim VariableAllowancesDetails = GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()

		' Cross join: each helper row pairs with every allowance definition, so 3 employee-month
		' rows and 4 allowances give 12 candidate rows even where nothing was paid.
		Dim EmployeeAllowances = From Employee In MonthlyPayrollView
								 From Allowance In VariableAllowances
								 Select New With {
									 .ClusterCode = Employee.ClusterCode,
									 .PropertyCode = Employee.PropertyCode,
									 .EmployeeNumber = Employee.EmployeeNumber,
									 .PayMonth = Employee.PayMonth,
									 .EmployeeUnitID = Employee.EmployeeUnitID,
									 .EmployeeShortName = Employee.EmployeeShortName,
									 .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
									 .EmployeeStandardName = Employee.EmployeeStandardName,
									 .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
									 .EmployeeFullName = Employee.EmployeeFullName,
									 .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
									 .CurrencyCode = Employee.CurrencyCode,
									 .CurrencyName = Employee.CurrencyName,
									 .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
									 .CurrencyDecimals = Employee.CurrencyDecimals,
									 .CurrencyFormat = Employee.CurrencyFormat,
									 .DetailCode = Allowance.AllowanceCode,
									 .DetailName = Allowance.AllowanceName,
									 .DetailNameAlternate = Allowance.AllowanceNameAlternate,
									 .InKind = Allowance.InKind,
									 .TotalAllowances = Employee.TotalAllowances,
									 .TotalInKindAllowances = Employee.TotalInkindAllowances}

		' Group Join plus DefaultIfEmpty is a left outer join on employee number, pay month and
		' allowance code; MonthlyAllowance is Nothing when nothing was recorded, and Amount then
		' becomes 0.
		Dim GetPayrollAllowances = From EmployeeAllowance In EmployeeAllowances
								   Group Join MonthlyAllowance In VariableAllowancesDetails On EmployeeAllowance.EmployeeNumber Equals MonthlyAllowance.EmployeeNumber And EmployeeAllowance.PayMonth Equals MonthlyAllowance.PayMonth And EmployeeAllowance.DetailCode Equals MonthlyAllowance.AllowanceCode Into MonthlyAllowanceGroup = Group
								   From MonthlyAllowance In MonthlyAllowanceGroup.DefaultIfEmpty
								   Where (If(HideZeroColumns = False, False, MonthlyAllowance IsNot Nothing AndAlso CBool(If(MonthlyAllowance.TotalAmount, 0))) <> If(HideZeroColumns = False, True, False)) AndAlso
									   ((AllowanceType = AllowanceType.All Or (AllowanceType = AllowanceType.InKind And EmployeeAllowance.InKind)) Or (AllowanceType = AllowanceType.Cash And Not EmployeeAllowance.InKind)) And
									   (((Not HideZeroRecords Or (HideZeroRecords And AllowanceType = AllowanceType.All And EmployeeAllowance.TotalInKindAllowances + EmployeeAllowance.TotalAllowances <> 0)) Or
									   (HideZeroRecords And AllowanceType = AllowanceType.Cash And EmployeeAllowance.TotalAllowances <> 0)) Or
									   (HideZeroRecords And AllowanceType = AllowanceType.InKind And EmployeeAllowance.TotalInKindAllowances <> 0))
								   Select New MonthlyPayrollList.Payroll() With {.ClusterCode = EmployeeAllowance.ClusterCode,
																				  .PropertyCode = EmployeeAllowance.PropertyCode,
																				  .EmployeeNumber = EmployeeAllowance.EmployeeNumber,
																				  .EmployeeUnitID = EmployeeAllowance.EmployeeUnitID,
																				  .EmployeeShortName = EmployeeAllowance.EmployeeShortName,
																				  .EmployeeShortNameAlternate = EmployeeAllowance.EmployeeShortNameAlternate,
																				  .EmployeeStandardName = EmployeeAllowance.EmployeeStandardName,
																				  .EmployeeStandardNameAlternate = EmployeeAllowance.EmployeeStandardNameAlternate,
																				  .EmployeeFullName = EmployeeAllowance.EmployeeFullName,
																				  .EmployeeFullNameAlternate = EmployeeAllowance.EmployeeFullNameAlternate,
																				  .RecordTypeCode = AllowanceRecordTypeCode,
																				  .RecordTypeName = AllowanceRecordTypeName,
																				  .CurrencyCode = EmployeeAllowance.CurrencyCode,
																				  .CurrencyName = EmployeeAllowance.CurrencyName,
																				  .CurrencyNameAlternate = EmployeeAllowance.CurrencyNameAlternate,
																				  .CurrencyDecimals = EmployeeAllowance.CurrencyDecimals,
																				  .DetailCode = EmployeeAllowance.DetailCode,
																				  .DetailName = EmployeeAllowance.DetailName,
																				  .DetailNameAlternate = EmployeeAllowance.DetailNameAlternate,
																				  .Amount = If(MonthlyAllowance IsNot Nothing AndAlso MonthlyAllowance.TotalAmount.HasValue, MonthlyAllowance.TotalAmount.Value, 0),
																				  .PayMonth = EmployeeAllowance.PayMonth}

		Return GetPayrollAllowances

	End Function

End Class
End Namespace
