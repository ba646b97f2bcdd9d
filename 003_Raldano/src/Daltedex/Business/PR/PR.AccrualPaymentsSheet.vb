Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports System.Linq.Expressions

Namespace Daltedex.Business.PR
	Partial Public Class PR
		Inherits Base.BusinessManagerBase
		Implements Interfaces.PR.IPR

		''' <summary>
		''' Get a list of Employee's Accural Payment Sheets view.
		''' Will be used in the grid.
		''' </summary>
		''' <param name="ClusterCode"></param>
		''' <param name="PropertyCode"></param>
		''' <param name="VacationTypeCode"></param>
		''' <param name="CurrencyCode"></param>
		''' <param name="EmployeeStateCode"></param>
		''' <param name="EmployeeTypes"></param>
		''' <param name="PayMonth"></param>
		''' <param name="UserID"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Function GetEmployeesForAccuralPaymentsSheet(ClusterCode As String, PropertyCode As String, VacationTypeCode As String, CurrencyCode As String, EmployeeStateCode As String, EmployeeTypes As String, PayMonth As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.PR.IPR.GetEmployeesForAccuralPaymentsSheet

			Dim EmployeeTypesList As List(Of String)
			' A null or empty string gives an empty type list. Items are split on commas without
			' trimming, so "A, B" keeps the leading space.
			If String.IsNullOrEmpty(EmployeeTypes) Then
				EmployeeTypesList = New List(Of String)
			Else
				EmployeeTypesList = EmployeeTypes.Split(","c).ToList
			End If

			' get all employees
			Dim employees As IQueryable(Of Employee) = Me.GetEmployeesForSheets(ClusterCode, PropertyCode, UserID, CurrencyCode, EmployeeTypesList, EmployeeStateCode)

			' get the accrual payments for the month 
			Dim AccuralPayments As IQueryable(Of AccuralPayment) = Me.GetEmployeesAccuralPaymentViewWithDefaultValue(ClusterCode, PropertyCode, PayMonth, employees, VacationTypeCode)

			Dim entitlements As IQueryable(Of EmployeeVacationEntitlement)
			entitlements = Me.GetHR.GetEmployeesVacationEntitlement(ClusterCode, PropertyCode, VacationTypeCode)

			Dim vacationType = GetST.GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
			' If the vacation type is not found, payMode stays 0 and only the accrued-days filter
			' applies.
			Dim payMode As Integer = 0
			If vacationType IsNot Nothing Then
				payMode = vacationType.CostModeCode
			End If
			' An employee is listed only when AccruedDays is positive, and under cost mode 3 only
			' when EntitlementDays is also nonzero. FirstOrDefault yields 0 when no matching row
			' exists, so a missing accrual or entitlement row excludes the employee.
			Dim ret_temp = From Employee In employees Select Employee, EntitlementDays = entitlements.Where(Function(X) X.EmployeeNumber = Employee.EmployeeNumber).Select(Function(y) y.EntitlementDays).FirstOrDefault Select Employee, EntitlementDays, AccruedDays = AccuralPayments.Where(Function(x) x.EmployeeNumber = Employee.EmployeeNumber).Select(Function(y) y.AccruedDays).FirstOrDefault Where (If(payMode = 3, EntitlementDays <> 0, True) AndAlso AccruedDays > 0) Select Employee

			Return Me.CreateEmployeesBasicDetailsView(ret_temp)

		End Function
		''' <summary>
		''' Gets the monthly accral Payment 
		''' </summary>
		''' <param name="ClusterCode"></param>
		''' <param name="PropertyCode"></param>
		''' <param name="PayMonth"></param>
		''' <param name="EmployeeNumber"></param>
		''' <foperations>
		'''  1) Get the Monthly Attendance vacation static
		'''  2) Set the default values.
		'''  
		''' </foperations>
		''' <returns></returns>
		''' <remarks>
		'''  1) Get the Monthly Attendance vacation static
		'''  2) Set the default values.
		''' </remarks>
		Public Function GetMonthlyAccuralPaymentsSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, VacationTypeCode As String, EmployeeNumber As String) As AccuralPayment Implements Interfaces.PR.IPR.GetMonthlyAccuralPaymentsSheetViewByEmployeeNumber

			' get the sheet details
			Dim EmployeeAccrualPayments = From c In Me.GetMonthlyPayrollAccuralPayments(ClusterCode, PropertyCode, PayMonth, VacationTypeCode) Where c.EmployeeNumber = EmployeeNumber

			'1) Look into the employee monthly payroll
			If EmployeeAccrualPayments.SingleOrDefault IsNot Nothing Then
				' SingleOrDefault throws if more than one row exists for this employee and month.
				Dim ret = CreateMonthlyPayrollAccuralPaymentView(ClusterCode, PropertyCode, PayMonth, EmployeeAccrualPayments)
				Return ret.SingleOrDefault

			Else
				'2) Employee not populated yet
				Dim AccPay = CreateAccuralPaymentViewWithDefaultValue(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, VacationTypeCode)
				Return AccPay.SingleOrDefault

			End If

		End Function

		''' <summary>
		''' Calculates the vacation day rate.
		''' </summary>
		''' <param name="CostModeCode"></param>
		''' <param name="MonthDaysMode"></param>
		''' <param name="OffDaysPerMonth"></param>
		''' <param name="MonthPayrollDays"></param>
		''' <param name="VacationEntitlementDays"></param>
		''' <param name="PaymentSalary"></param>
		''' <foperations></foperations>
		''' <returns></returns>
		''' <remarks>
		'''   1) Calculate the vacation day rate
		''' </remarks>
		Public Function GetEmployeeVacationDayRate(CostModeCode As String, MonthDaysMode As String, OffDaysPerMonth As Integer, MonthPayrollDays As Integer, VacationEntitlementDays As Decimal, CurrencyDecimals As Integer, PaymentSalary As Decimal) As Decimal Implements Interfaces.PR.IPR.GetEmployeeVacationDayRate

			Dim MonthDays As Decimal

			' vacation cost mode field in systempaymode is 1 for job gross, 2 for salary, 3 for daily wage and 4 for custom.
			Select Case CostModeCode
				Case Enums.VacationCostMode.JobGross
					' Under month days mode "4", 4 off days give 26 days, so 2600 / 26 = 100.
					If MonthDaysMode = "4" Then
						MonthDays = 30 - OffDaysPerMonth
					Else
						MonthDays = MonthPayrollDays
					End If

				Case Enums.VacationCostMode.Salary
					MonthDays = 30.42D

				Case Enums.VacationCostMode.DailyWage
					MonthDays = VacationEntitlementDays
				Case Enums.VacationCostMode.Custom
					MonthDays = 30
			End Select

			' MonthDays stays 0 when CostModeCode matches no case, when entitlement days are 0 in
			' daily wage mode, or when 30 off days are given. Decimal division by zero then
			' throws. Example for salary mode: 3042 / 30.42 = 100.
			Return PaymentSalary / MonthDays

		End Function

		''' <summary>
		''' </summary>
		''' <param name="ClusterCode"></param>
		''' <param name="PropertyCode"></param>
		''' <param name="PayMonth"></param>
		''' <param name="VacationTypeCode"></param>
		''' <remarks>
		'''  1) Insert the montlyAccrualPayment to the database
		'''  3) Insert this monthlyAccrualPayment into the employeeVacation
		'''  4) Insert this monthlyAccrualPayment into Monthly Payroll 
		''' </remarks>
		Public Sub InsertMonthlyPayrollAccuralPayment(ClusterCode As String, PropertyCode As String, PayMonth As String, VacationTypeCode As String, EmployeeNumber As String, PaidDays As Decimal, PayRate As Decimal, Amount As Decimal, Commit As Boolean) Implements Interfaces.PR.IPR.InsertMonthlyPayrollAccuralPayment

			' create and populate infromation
			Dim mp As New Entities.MonthlyPayrollAccrualPayment

			mp.ClusterCode = ClusterCode
			mp.PropertyCode = PropertyCode
			mp.PayMonth = PayMonth
			mp.EmployeeNumber = EmployeeNumber
			mp.VacationTypeCode = VacationTypeCode
			mp.PaidDays = PaidDays
			mp.PayRate = PayRate
			mp.PaymentSalary = Amount

			' Validation runs before any preparation or insert, so if it throws, nothing is
			' queued.
			ValidateInsertMonthlyPayrollAccuralPayment(mp, Amount)
			' Every step here passes False and is saved together only when Commit is set.
			Me.PrepareEmployeeMonthlyPayrollForSheets(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, False)

			'3) Insert this monthlyAccrualPayment into the employeeVacation
			Me.InsertVacationFromAccrualPayment(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, PaidDays, VacationTypeCode, False)

			'4) Insert the monthly accrual payment into the database
			Dim DB = New DBContext.MonthlyPayrollAccrualPaymentPrst(Me.DataContext)
			DB.Insert(mp, False)

			' When Commit is False, the queued entries stay in the shared DataContext until the
			' caller saves them. This lets several payments be saved at once.
			If Commit Then
				Me.SaveChanges(True)
			End If

		End Sub
	End Class
End Namespace
