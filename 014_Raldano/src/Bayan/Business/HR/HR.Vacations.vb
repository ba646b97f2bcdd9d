Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.Criteria
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence.Criteria

Namespace Bayan.Business.HR
Partial Public Class HR
	Inherits BusinessManagerBase
	Implements IHR

#Region "Vacations"

	''' <summary>
	''' This IEnumerable Represents a List of Employee Vacations
	''' </summary>
	''' <param name="ClusterCode"></param>
	''' <param name="PropertyCode"></param>
	''' <param name="EmployeeNumber"></param>
	''' <param name="VacationTypeCode"></param>
	''' <param name="VacationYear"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetEmployeeVacationsViewByVacationTypeCode(ClusterCode As String,
	PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String,
	VacationYear As Integer?) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) Implements IHR.GetEmployeeVacationsViewByVacationTypeCode

		' Loads the employee's vacations of the given type, then hands them with the optional year
		' to CreateEmployeeVacationsView, whose view rows are returned unchanged.
		Dim Employeevacations = GetEmployeeVacationsByVacationTypeCode(ClusterCode, PropertyCode, EmployeeNumber,
		VacationTypeCode)
		Dim EmployeeVacationsView = CreateEmployeeVacationsView(Employeevacations, VacationYear)

		Return EmployeeVacationsView

	End Function

	''' <summary>
	''' This Function Returns The Actual Daycount For A Vacation. The Actual
	''' daycount is the number of the actual days of a vacation file, reduced by the relevant
	''' off days, and public holidays.
	''' </summary>
	''' <param name="ClusterCode">Represents The Cluster Code</param>
	''' <param name="PropertyCode">Represents The Property Code</param>
	''' <param name="EmployeeNumber">Represents The Employee Number</param>
	''' <param name="VacationTypeCode">Represents The Vacation type code</param>
	''' <param name="VacationStartDate">Represents The Date Where the vacation file starts</param>
	''' <param name="VacationEndDate">Represents The Date where the vacation file ends.</param>
	''' <returns>Decimal Representing The Actual Days Count</returns>
	Public Function GetEmployeeVacationDays(ClusterCode As String, PropertyCode As String,
	EmployeeNumber As String, VacationTypeCode As String, VacationStartDate As DateTime,
	VacationEndDate As DateTime, ByVal Credit As Boolean) As Decimal Implements IHR.GetEmployeeVacationDays

		' Credit rows count plain calendar days inclusive of both ends, so a start on the 1st and
		' an end on the 5th gives DateDiff 4 plus 1, i.e. 5.
		If Credit Then
			Return CDec(DateDiff(DateInterval.Day, VacationStartDate, VacationEndDate) + 1)

		Else
			' Debit rows instead use the actual-day count, which the summary says excludes off
			' days and public holidays, and negate it, so a debit of 3 actual days returns -3.
			Dim VacationActualDays = GetActualVacationDays(
			ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, VacationStartDate, VacationEndDate)

			Return VacationActualDays * -1
		End If

	End Function

	''' <summary>
	''' This Function Returns The Actual Daycount For A Vacation. The Actual
	''' daycount is the number of the actual days of a vacation file, reduced by the relevant
	''' off days, and public holidays.
	''' </summary>
	''' <param name="ClusterCode"></param>
	''' <param name="PropertyCode"></param>
	''' <param name="EmployeeNumber"></param>
	''' <param name="VacationTypeCode"></param>
	''' <param name="StartDate"></param>
	''' <param name="EndDate"></param>
	''' <returns></returns>
	Public Function GetActualVacationDays(ClusterCode As String, PropertyCode As String,
	EmployeeNumber As String, VacationTypeCode As String, StartDate As Date,
	EndDate As Date) As Decimal Implements IHR.GetActualVacationDays

		' Gathers the employee and the property's main setup, then delegates to the overload that
		' takes the ST and TK services plus the setup's month-days mode, accrued-on-off-days and
		' salary-overpayment flags.
		Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
		Dim MainSetup = GetST.GetMainSetup(ClusterCode, PropertyCode)
		Dim ST As Interfaces.ST.IST = GetST()
		Dim TK As Interfaces.TK.ITK = GetTK()
		Return GetActualVacationDays(ST, TK, Employee, VacationTypeCode, StartDate, EndDate,
		MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, MainSetup.AdjustForSalaryOverpayment)

	End Function

	''' <summary>
	''' Splits one vacation range into consecutive pieces, one per payroll month returned by
	''' GetFakePayrollMonth, and returns a view row for each piece with an empty description.
	''' </summary>
	Public Function GetSplittedEmployeeVacationsView(ClusterCode As String, PropertyCode As String,
	EmployeeNumber As String, VacationTypeCode As String, StartDate As Date,
	EndDate As Date, Adjustment As Boolean, Credit As Boolean) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) Implements IHR.GetSplittedEmployeeVacationsView

		Dim VacationDaysCount As Decimal
		Dim Description = CStr(Nothing)

		Dim SplittedVacations = New List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

		' Time parts are dropped so that the loop's equality tests against LastValidDate compare
		' dates only.
		StartDate = StartDate.Date
		EndDate = EndDate.Date

		Dim PeriodStartDate As Date = StartDate
		Dim PeriodEndDate As Date = EndDate
		' Inclusive calendar-day count of the whole range, handed to UpdateSplittedVacationPeriod
		' on each pass.
		VacationDaysCount = DateDiff(DateInterval.Day, PeriodStartDate, PeriodEndDate) + 1

		Dim LastValidDate = PeriodEndDate

		Dim Month As New PayrollMonth
		Month = GetST.GetFakePayrollMonth(ClusterCode, PropertyCode, PeriodStartDate)
		' Each piece starts as a single day. The loop ends only when UpdateSplittedVacationPeriod
		' moves PeriodEndDate onto LastValidDate, because nothing else in the body advances it.
		PeriodEndDate = PeriodStartDate

		' A one-day vacation, e.g. the 10th to the 10th, already has PeriodEndDate equal to
		' LastValidDate, so the loop is skipped and the fallback below adds the single piece.
		While PeriodEndDate <> LastValidDate
			' The month is looked up from the current piece's start. Its EndDate and the overall
			' last date go to UpdateSplittedVacationPeriod to set where this piece ends.
			Month = GetST.GetFakePayrollMonth(ClusterCode, PropertyCode, PeriodStartDate)

			UpdateSplittedVacationPeriod(PeriodStartDate, PeriodEndDate,
			 VacationDaysCount, Month.EndDate, LastValidDate)

			AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber,
			VacationTypeCode, PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

			' When the range is not yet finished, the next piece begins the day after this one
			' ends, so a piece ending on the 31st makes the next start on the 1st. No day is
			' skipped or counted twice.
			If PeriodEndDate <> LastValidDate Then
				PeriodStartDate = DateAdd(DateInterval.Day, 1, PeriodEndDate)
				PeriodEndDate = PeriodStartDate
			End If
		End While

		' Covers the case where the loop never ran, so at least one row is always returned.
		If Not SplittedVacations.Any Then _
		AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode,
		PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

		Return SplittedVacations

	End Function

	''' <summary>
	''' Same splitting as GetSplittedEmployeeVacationsView, but it uses the stored payroll month's
	''' LastDate where a record exists and calculated month dates otherwise. This mirrors
	''' CheckEmployeePrepaymentIfNeedSplitted, and the caller's description goes on every piece.
	''' </summary>
	Public Function GetSplittedEmployeePrepaymentVacationsView(ClusterCode As String,
	PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String,
	StartDate As Date, EndDate As Date, Adjustment As Boolean, Credit As Boolean,
	Description As String) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) Implements IHR.GetSplittedEmployeePrepaymentVacationsView

		Dim SplittedVacations = New List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

		Dim PeriodStartDate As Date = StartDate.Date
		Dim PeriodEndDate As Date = EndDate.Date
		Dim VacationDaysCount As Decimal = DateDiff(DateInterval.Day,
		PeriodStartDate, PeriodEndDate) + 1
		Dim LastValidDate = PeriodEndDate ' To be used when building the prepayment monthly vacations

		PeriodEndDate = PeriodStartDate

		While PeriodEndDate <> LastValidDate
			' Month key is "MM/yyyy" built from the piece's start, so month 3 becomes "03".
			Dim PayrollMonth = GetST.GetPayrollMonth(ClusterCode, PropertyCode,
			PeriodStartDate.Month.ToString.PadLeft(2, "0"c) & "/" &
			PeriodStartDate.Year.ToString.PadLeft(4, "0"c))

			' Only LastDate is read afterwards. The other three receive the remaining outputs of
			' GetCalculatedMonthDates.
			Dim FirstDate As Date
			Dim LastDate As Date
			Dim StartDay As Date
			Dim EndDay As Date

			' A month with a stored payroll record uses its LastDate. Otherwise the dates are
			' calculated from the setup's cut-off day and calendar-day adjustment flag.
			If PayrollMonth IsNot Nothing Then
				LastDate = PayrollMonth.LastDate
			Else

				Dim Setup = GetST().GetMainSetup(ClusterCode, PropertyCode)

				GetST.GetCalculatedMonthDates(ClusterCode, PropertyCode, PeriodStartDate.Month.ToString.PadLeft(2, "0"c) & "/" &
				PeriodStartDate.Year.ToString.PadLeft(4, "0"c), FirstDate, LastDate, StartDay, EndDay, Setup.MonthCutOffDay, Setup.AutoAdjustVacationDaysAccordingtoCalendarDays)
			End If

			UpdateSplittedVacationPeriod(PeriodStartDate, PeriodEndDate,
			 VacationDaysCount, LastDate, LastValidDate)

			AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber,
			VacationTypeCode, PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

			If PeriodEndDate <> LastValidDate Then
				PeriodStartDate = DateAdd(DateInterval.Day, 1, PeriodEndDate)
				PeriodEndDate = PeriodStartDate
			End If

		End While

		If Not SplittedVacations.Any Then _
		AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode,
		PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

		Return SplittedVacations

	End Function

	''' <summary>
	''' Sets the part of the pay month that the employee's employment covers, comparing hire and
	''' termination dates with FirstDate/LastDate but assigning the month's StartDate/EndDate. State
	''' codes other than "C" and "T" leave both ByRef dates as the caller passed them.
	''' </summary>
	Public Sub GetEmployeeMonthVacationPeriod(Employee As Employee, PayMonth As PayrollMonth,
	ByRef VacationPeriodStartDate As Date, ByRef VacationPeriodEndDate As Date) Implements IHR.GetEmployeeMonthVacationPeriod

		Select Case Employee.EmployeeStateCode
			' For "C", a hire before the month gets the whole month, and a hire inside it starts
			' the period on the hire date.
			Case "C"
				If Employee.StartDate < PayMonth.FirstDate Then
					VacationPeriodStartDate = PayMonth.StartDate
					VacationPeriodEndDate = PayMonth.EndDate
				ElseIf Employee.StartDate >= PayMonth.FirstDate AndAlso Employee.StartDate <=
				PayMonth.LastDate Then
					VacationPeriodStartDate = Employee.StartDate
					VacationPeriodEndDate = PayMonth.EndDate
				ElseIf Employee.StartDate > PayMonth.LastDate Then
					' Assigning Nothing to a Date gives Date.MinValue, so callers see that value
					' when the hire falls after the month.
					VacationPeriodStartDate = Nothing
					VacationPeriodEndDate = Nothing
				End If

			' For "T", a termination inside the month ends the period on the termination date. A
			' termination after the month is handled like "C".
			Case "T"
				Dim TerminationDate = CDate(Employee.TerminationDate)
				If TerminationDate < PayMonth.FirstDate Then
					VacationPeriodStartDate = PayMonth.StartDate
					VacationPeriodEndDate = CDate(Employee.TerminationDate)
				ElseIf TerminationDate >= PayMonth.FirstDate AndAlso TerminationDate <=
				PayMonth.LastDate Then
					' If the hire date is after LastDate here, no branch matches and
					' VacationPeriodStartDate keeps its incoming value.
					If Employee.StartDate < PayMonth.FirstDate Then
						VacationPeriodStartDate = PayMonth.StartDate
					ElseIf Employee.StartDate >= PayMonth.FirstDate AndAlso Employee.StartDate <=
					PayMonth.LastDate Then
						VacationPeriodStartDate = Employee.StartDate
					End If
					VacationPeriodEndDate = TerminationDate
				ElseIf TerminationDate > PayMonth.LastDate Then
					If Employee.StartDate < PayMonth.FirstDate Then
						VacationPeriodStartDate = PayMonth.StartDate
						VacationPeriodEndDate = PayMonth.EndDate
					ElseIf Employee.StartDate >= PayMonth.FirstDate AndAlso Employee.StartDate <=
					PayMonth.LastDate Then
						VacationPeriodStartDate = Employee.StartDate
						VacationPeriodEndDate = PayMonth.EndDate
					ElseIf Employee.StartDate > PayMonth.LastDate Then
						VacationPeriodStartDate = Nothing
						VacationPeriodEndDate = Nothing
					End If
				End If

		End Select

	End Sub

	''' <summary>
	''' Get the Vacations whitin period based on Adjustment
	''' </summary>
	''' <param name="ClusterCode"></param>
	''' <param name="PropertyCode"></param>
	''' <param name="EmployeeNumber"></param>
	''' <param name="PeriodStartDate"></param>
	''' <param name="PeriodEndDate"></param>
	''' <param name="Adjustmentflag"></param>
	''' <returns></returns>
	Public Function GetEmployeeVacationsWithinPeriodByAdjustmentFlag(
	ClusterCode As String, PropertyCode As String, EmployeeNumber As String,
	PeriodStartDate As Date, PeriodEndDate As Date, Adjustmentflag As String) _
		As IQueryable(Of EmployeeVacation) _
	Implements IHR.GetEmployeeVacationsWithinPeriodByAdjustmentFlag

		' Narrows the period query by exact flag match. The result stays an IQueryable, so filters
		' added by callers such as the "N" and "L" helpers still run in the same query.
		Dim Vacations = GetEmployeeVacationsWithinPeriod(
		ClusterCode, PropertyCode, EmployeeNumber, PeriodStartDate, PeriodEndDate)

		Return Vacations.Where(Function(X) X.AdjustmentFlag = Adjustmentflag)

	End Function

	''' <summary>
	''' Works out the employee's window in this pay month, then dispatches on the calculation mode.
	''' Every mode except BenefitDays counts within that window against the month's EndDate.
	''' </summary>
	Public Function GetEmployeeVacationDaysCountForPayrollCalculation(
	Employee As Employee, PayrollMonth As PayrollMonth, PayrollCalculationVacationMode _
		As PayrollCalculationVacationModes, MonthDaysModeCode As String,
	AccruedVacationOnOffDaysPaid As Boolean) As Decimal Implements IHR.GetEmployeeVacationDaysCountForPayrollCalculation

		Dim VacationPeriodStartDate As Date
		Dim VacationPeriodEndDate As Date

		GetEmployeeMonthVacationPeriod(Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate)

		Select Case PayrollCalculationVacationMode

			Case PayrollCalculationVacationModes.BenefitDays
				' BenefitDays ignores the window and measures from the payroll month containing
				' January 1 of the pay month's FirstDate year.
				Dim BalanceCalculationPayrollMonth = GetST.GetFakePayrollMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode,
				New DateTime(PayrollMonth.FirstDate.Year, 1, 1))


				Return GetEmployeeVacationBenefitDaysCount(Employee, PayrollMonth, BalanceCalculationPayrollMonth,
				 MonthDaysModeCode, AccruedVacationOnOffDaysPaid)

			Case PayrollCalculationVacationModes.PaidDays
				Return GetEmployeePaidVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
				AccruedVacationOnOffDaysPaid, VacationPeriodStartDate, VacationPeriodEndDate,
				PayrollMonth.EndDate)

			Case PayrollCalculationVacationModes.UnPaidDays
				Return GetEmployeeUnPaidVacationDaysCountForPayrollCalculation(Employee,
				MonthDaysModeCode, AccruedVacationOnOffDaysPaid, VacationPeriodStartDate,
				VacationPeriodEndDate, PayrollMonth.EndDate)

			Case PayrollCalculationVacationModes.DueDays
				Return GetEmployeeDueVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
				AccruedVacationOnOffDaysPaid, VacationPeriodStartDate, VacationPeriodEndDate,
				PayrollMonth.EndDate)

			Case PayrollCalculationVacationModes.AccruedPaidOnOffDays
				Return GetEmployeeAccruedPaidVacationDaysOnOffDayCountForPayrollCalculation(
				Employee, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, VacationPeriodStartDate,
				VacationPeriodEndDate, PayrollMonth.EndDate)

			Case PayrollCalculationVacationModes.UnpaidOnOffDays
				Return GetEmployeeUnPaidVacationDaysOnOffDayCountForPayrollCalculation(
				Employee, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, VacationPeriodStartDate,
				VacationPeriodEndDate, PayrollMonth.EndDate)

		End Select

		' Reached only for a mode not listed above, which contributes zero days.
		Return 0

	End Function

#End Region

	''' <summary>
	''' A vacation qualifies only by its StartDate, inclusive at both ends. One that starts before
	''' the period but runs into it is excluded, while one starting inside but ending after it is
	''' included.
	''' </summary>
	Public Function GetEmployeeVacationsWithinPeriod(ClusterCode As String, PropertyCode As String,
	EmployeeNumber As String, PeriodStartDate As DateTime, PeriodEndDate As DateTime) As _
		IQueryable(Of EmployeeVacation) Implements IHR.GetEmployeeVacationsWithinPeriod

		Dim Vacations = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)

		Return (From Vacation In Vacations
				Where Vacation.StartDate >= PeriodStartDate AndAlso Vacation.StartDate <= PeriodEndDate)
	End Function

	''' <summary>
	''' This Function Deletes The Given Record Of Employee Vacation From The Database.
	''' </summary>
	''' <param name="EmployeeVacation">The Instance Of EmployeeVacation That Is To Be Deleted.</param>
	''' <param name="UserID">The ID Of User Who Is To Delete The EmployeeVacation</param>
	''' <param name="ApplyValidation">A Boolean Value Indicating Whether Or Not Validations Should Be Applied.</param>
	Public Sub DeleteEmployeeVacation(EmployeeVacation As EmployeeVacation, UserID As Integer?,
	ApplyValidation As Boolean, Commit As Boolean) Implements IHR.DeleteEmployeeVacation

		' Validation runs before any change, so a failed check leaves the row and the attendance
		' sheet untouched.
		If ApplyValidation Then ValidateDeleteEmployeeVacation(EmployeeVacation, UserID, False, "HumanResources")

		' The employee is loaded before the delete because the balance recalculation at the end
		' needs it.
		Dim Employee = GetEmployee(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode,
		EmployeeVacation.EmployeeNumber)

		Dim PersistenceEmployeeVacation As New EmployeeVacationPrst(DataContext)
		' The delete is not committed here. It is saved together with the attendance and balance
		' changes only when Commit is True.
		PersistenceEmployeeVacation.Delete(EmployeeVacation, False)

		' System-added rows skip the attendance sheet; only user-entered vacations are cleared day
		' by day.
		If Not EmployeeVacation.AddedBySystem Then

			' The loop runs from 0 to the day difference inclusive, so a start on the 1st and an
			' end on the 3rd gives DateDiff 2 and visits offsets 0, 1 and 2.
			Dim VacationDayCount = (DateDiff(DateInterval.Day, EmployeeVacation.StartDate.Date, EmployeeVacation.EndDate.Value))
			For i As Integer = 0 To VacationDayCount

				' Regular "N" rows clear the vacation type on each day. Credit "D" rows instead go
				' through the off-day credit update. Other flags change no attendance day.
				If EmployeeVacation.AdjustmentFlag = "N" Then
					GetTK.UpdateEmployeeAttendanceSheetVacationType(EmployeeVacation.ClusterCode,
					EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber,
					DateAdd(DateInterval.Day, i, EmployeeVacation.StartDate), Nothing, UserID, False)
				End If

				If EmployeeVacation.AdjustmentFlag = "D" And EmployeeVacation.Credit Then


					GetTK.UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(
					 EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber,
					DateAdd(DateInterval.Day, i, EmployeeVacation.StartDate.Date), False)
				End If

			Next

		End If
		' The payroll month containing the deleted row's start bounds the re-adjustment below.
		Dim PayrollMonth = GetST.GetFakePayrollMonth(EmployeeVacation.ClusterCode,
		EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)

		' Under month-days mode "4", that month's vacations are re-adjusted, with the
		' "MonthDaysAdjustment" lexicon value passed as the description.
		If GetST.GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4" Then _
			AdjustEmployeeVacationsForWorkingDaysMonthMode(EmployeeVacation.ClusterCode,
		EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, Employee,
		PayrollMonth.StartDate, PayrollMonth.EndDate,
		New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)


		' Balances are recalculated as of the current payroll month, not the month of the deleted
		' vacation.
		Dim CurrentPayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode,
		EmployeeVacation.PropertyCode)

		CalculateEmployeeVacationCurrentBalances(Employee, CurrentPayrollMonth, False)

		If Commit Then DataContext.SaveChanges()

	End Sub

	''' <summary>
	''' Sums the days of the given vacations that fall inside the window. "N", "D" and "A" rows
	''' count clipped calendar days, "B" rows count actual days, and any other flag adds nothing.
	''' </summary>
	Public Function GetEmployeeVacationDays(EmployeeVacations As List(Of EmployeeVacation),
	VacationPeriodStartDate As Date, VacationPeriodEndDate As Date, MonthDaysModeCode As String,
	AccruedVacationsOnOffDaysPaid As Boolean) As Decimal Implements IHR.GetEmployeeVacationDays



		Dim BackToWorkVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(Function(Vacation)
																						   Return Vacation.AdjustmentFlag = "B"
																					   End Function).ToList


		' The Credit field is not checked, so credit and debit rows with these flags both add
		' positive days.
		Dim VacationNotBackToWorkLinq = EmployeeVacations.Where(Function(Vacation)
																	Return Vacation.AdjustmentFlag =
																	"N" OrElse Vacation.AdjustmentFlag = "D" OrElse
																	Vacation.AdjustmentFlag = "A"
																End Function)

		Dim Vacationdates = (From Vacation In VacationNotBackToWorkLinq
							 Select
								 ' Each row is clipped to the window. A row from the 28th of the
								 ' previous month to the 5th, with a window starting on the 1st,
								 ' becomes the 1st to the 5th: DayDifference 4, contributing 5.
								 StartDate = If(Vacation.StartDate <= VacationPeriodStartDate,
												VacationPeriodStartDate, Vacation.StartDate.Date),
								 EndDate = If(Vacation.EndDate >= VacationPeriodEndDate, VacationPeriodEndDate, Vacation.EndDate.Value.Date),
							 DayDifference = DateDiff(DateInterval.Day,
													  If(Vacation.StartDate <= VacationPeriodStartDate,
														 VacationPeriodStartDate, Vacation.StartDate.Date),
													  If(Vacation.EndDate >= VacationPeriodEndDate,
														 VacationPeriodEndDate, Vacation.EndDate.Value.Date))).ToList

		Dim sum As Double = Vacationdates.Sum(Function(Vacation)
												  Return Vacation.DayDifference + 1
											  End Function)

		' "B" rows are counted over their full start and end dates, not clipped to the window,
		' through the GetActualVacationDays overload that takes the month-days mode and the
		' on-off-days flag.
		Dim DayCountLinq = (From Vacation In BackToWorkVacations Select
						DirectCast(GetActualVacationDays(Vacation.ClusterCode, Vacation.PropertyCode,
														 Vacation.EmployeeNumber, Vacation.VacationTypeCode,
														 Vacation.StartDate, Vacation.EndDate, MonthDaysModeCode,
														 AccruedVacationsOnOffDaysPaid), Decimal))

		Dim DayCount = DayCountLinq.Sum()


		' The Double calendar sum and the Decimal actual-day sum are combined and returned as
		' Decimal.
		Return CDec(sum + DayCount)

	End Function

	Public Function GetEmployeeRegularVacations(ClusterCode As String,
	PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeVacation) Implements IHR.GetEmployeeRegularVacations

		Dim Vacations = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)

		' Unlike the within-period regular helper, this keeps credit rows too. Only the "N" flag
		' is required, ordered newest start first.
		Dim RegularVacations = (From Vacation In Vacations
								Where Vacation.AdjustmentFlag = "N"
								Order By Vacation.StartDate Descending)

		Return RegularVacations

	End Function

End Class
End Namespace
