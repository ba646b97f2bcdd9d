' Works out salary-increase differences and overtime for one employee's monthly payroll, and
' writes them into that payroll as allowance or deduction lines. ApplyEmployeeMovementIncreases
' selects the employee's increases and sends each one either to a single-month calculation or to a
' month-by-month retroactive loop. Both paths end in CalculateIncreaseByPayrollMonth, which
' prorates the increase over eligible days and books the result under the property's "BSD"
' allowance or deduction. Inner calls pass Commit as False, and only the outer method saves with
' the caller's Commit flag. CalculateEmployeeOvertimeAllowance recalculates, converts and then
' totals overtime before booking one overtime allowance.
#Region "Imports"

Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.PR
Imports System.Data.Entity
Imports System.Math
Imports System.Transactions
Imports Raldano.Daltedex.Entities.SpReport

#End Region

Namespace Daltedex.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Public Variables"

#End Region

        ''' <summary>
        ''' Handles each selected increase by its movement date. A movement after the first day of
        ''' the payroll month is prorated inside that month, starting on the movement date. A
        ''' movement before it is spread over earlier months, but only when retroactive increases
        ''' are enabled and the pay duration is neither "D" nor "H". A movement dated exactly on
        ''' FirstDate matches neither branch, so nothing is booked for it here.
        ''' </summary>
        Private Sub ApplyEmployeeMovementIncreases(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, MainSetup As MainSetup, PayrollSetup As PayrollSetup, Commit As Boolean)
            Try
                If SuspnededEmployee Then
                    Return
                End If

                ' Both the "BSD" allowance and the "BSD" deduction are fetched up front, because
                ' the sign of each computed difference decides which code receives it.
                Dim BasicSalaryDifferenceAllowance As Allowance = GetST().GetPropertySignificantAllowance(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, "BSD").Allowance
                Dim BasicSalaryDifferenceDeduction As Deduction = GetST().GetPropertySignificantDeduction(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, "BSD").Deduction
                Dim Increases As IQueryable(Of EmployeeMovementIncreas) = GetEmployeeMovementIncreasesForPayrollCalculation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth)

                For Each Increase As EmployeeMovementIncreas In Increases
                    If Increase.EmployeeMovement.MovementDate > PayrollMonth.FirstDate Then
                        CalculateIncreaseByPayrollMonth(Employee, PayrollMonth, PayrollMonth, EmployeeMonthlyPayroll, Increase, BasicSalaryDifferenceAllowance, BasicSalaryDifferenceDeduction, MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, MainSetup.PayrollCalculationModeID, PayrollSetup.ApplyMidMonthIncreaseToBasicSalary, Increase.EmployeeMovement.MovementDate, False)
                    ElseIf Increase.EmployeeMovement.MovementDate < PayrollMonth.FirstDate AndAlso PayrollSetup.UseRetroactiveIncreases AndAlso Employee.EmployeeType.PaymentDurationCode <> "D" AndAlso Employee.EmployeeType.PaymentDurationCode <> "H" Then
                        CalculateIncreaseForRetroactiveMonths(Employee, PayrollMonth, EmployeeMonthlyPayroll, Increase, BasicSalaryDifferenceAllowance, BasicSalaryDifferenceDeduction, MainSetup, PayrollSetup, False)
                    End If
                Next

                SaveChanges(Commit)
            Catch ex As Exception
                ' Rethrows as a PayrollCalculationException. It carries the method's lexicon label
                ' and prefers the inner exception's message, which is usually the more specific
                ' one for data-layer errors.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("ApplyEmployeeMovementIncreases").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Books one difference line per month, from the movement's month up to the month before
        ''' the current one. Each line is booked against that month's PayMonth but stored in the
        ''' current EmployeeMonthlyPayroll.
        ''' </summary>
        Private Sub CalculateIncreaseForRetroactiveMonths(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, EmployeeMovementIncrease As EmployeeMovementIncreas, BasicSalaryDifferenceAllowance As Allowance, BasicSalaryDifferenceDeduction As Deduction, MainSetup As MainSetup, PayrollSetup As PayrollSetup, Commit As Boolean)
            Dim IncreaseStartDate As Date
            Dim RetroactivePayrollMonths = GetRetroactivePayrollMonthUpToCurrent(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementIncrease.EmployeeMovement.MovementDate)

            For Each RetroactiveMonth In RetroactivePayrollMonths
                ' Only the month that contains the movement is prorated from the movement date.
                ' Every later month counts from its own first day. For example, a movement on 15
                ' March with May as the current month gives March from the 15th and April from the
                ' 1st.
                If EmployeeMovementIncrease.EmployeeMovement.MovementDate >= RetroactiveMonth.FirstDate AndAlso EmployeeMovementIncrease.EmployeeMovement.MovementDate <= RetroactiveMonth.LastDate Then
                    IncreaseStartDate = EmployeeMovementIncrease.EmployeeMovement.MovementDate
                Else
                    IncreaseStartDate = RetroactiveMonth.FirstDate
                End If

                CalculateIncreaseByPayrollMonth(Employee, PayrollMonth, RetroactiveMonth, EmployeeMonthlyPayroll, EmployeeMovementIncrease, BasicSalaryDifferenceAllowance, BasicSalaryDifferenceDeduction, MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, MainSetup.PayrollCalculationModeID, PayrollSetup.ApplyMidMonthIncreaseToBasicSalary, IncreaseStartDate, False)
            Next

            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' With midMonth adjustment off, returns the prorated increase. For "H" and "D" employees
        ''' the amount is also scaled by the payroll's TotalDays. With the adjustment on, and only
        ''' for the current month, it returns the difference between the prorated amount and the
        ''' full increase.
        ''' </summary>
        Private Function GetCalculatedIncreaseAllowanceAmount(PayrollCalculationModeID As Integer, ApplyMidMonthIncreaseToBasicSalary As Boolean, AllowanceDays As Decimal, IncreaseAmount As Decimal, MonthCalendarDays As Integer, EmployeeMonthlyPayroll As MonthlyPayroll, EmployeePaymentDurationCode As String, EmployeeRoundingDecimals As Integer, IsRetroactiveMonth As Boolean) As Decimal
            Dim CalculatedAmount As Decimal = GetST().GetCalculatedAmount(CType(PayrollCalculationModeID, Raldano.Daltedex.Entities.Extensions.Constants.PayrollCalculationModes), AllowanceDays, IncreaseAmount, MonthCalendarDays, EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault(), True, EmployeeRoundingDecimals)
            Dim IncreaseValue As Decimal

            If EmployeePaymentDurationCode = "H" OrElse EmployeePaymentDurationCode = "D" Then
                CalculatedAmount = CalculatedAmount * EmployeeMonthlyPayroll.TotalDays.GetValueOrDefault()
            End If

            If Not IsRetroactiveMonth AndAlso ApplyMidMonthIncreaseToBasicSalary AndAlso CalculatedAmount <> 0 Then
                If EmployeePaymentDurationCode = "H" OrElse EmployeePaymentDurationCode = "D" Then
                    IncreaseValue = IncreaseAmount * EmployeeMonthlyPayroll.TotalDays.GetValueOrDefault()
                Else
                    IncreaseValue = IncreaseAmount
                End If

                If CalculatedAmount > 0 Then
                    ' Example: a full increase of 300, prorated to 200, gives -100. The negative
                    ' result is later booked as a deduction of 100.
                    CalculatedAmount = -1 * (IncreaseValue - CalculatedAmount)
                Else
                    ' Example: a full decrease of -300, prorated to -200, gives |-300| - |-200| =
                    ' 100. The positive result is booked as an allowance.
                    CalculatedAmount = Abs(IncreaseValue) - Abs(CalculatedAmount)
                End If
            End If

            Return CalculatedAmount
        End Function

        ''' <summary>
        ''' Computes the amount for ForPayrollMonth and posts it into the payroll under that month's
        ''' PayMonth. PayrollMonth is used only to tell whether ForPayrollMonth lies before the
        ''' month being calculated.
        ''' </summary>
        Private Sub CalculateIncreaseByPayrollMonth(Employee As Employee, PayrollMonth As PayrollMonth, ForPayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, Increase As EmployeeMovementIncreas, BasicSalaryDifferenceAllowance As Allowance, BasicSalaryDifferenceDeduction As Deduction, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, PayrollCalculationModeID As Integer, ApplyMidMonthIncreaseToBasicSalary As Boolean, IncreaseStartDate As Date, Commit As Boolean)
            Dim IncreaseAmount As Decimal
            Dim AllowanceDays As Object = GetIncreaseAllowanceDays(Employee, ForPayrollMonth, EmployeeMonthlyPayroll, BasicSalaryDifferenceAllowance, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, IncreaseStartDate)
            Dim IsRetroactiveMonth As Boolean

            ' A retroactive month is never given the mid-month adjustment in
            ' GetCalculatedIncreaseAllowanceAmount.
            If ForPayrollMonth.FirstDate < PayrollMonth.FirstDate Then IsRetroactiveMonth = True

            IncreaseAmount = GetCalculatedIncreaseAllowanceAmount(PayrollCalculationModeID, ApplyMidMonthIncreaseToBasicSalary, CDec(AllowanceDays), Increase.IncreaseAmount, ForPayrollMonth.MonthCalendarDays, EmployeeMonthlyPayroll, Employee.EmployeeType.PaymentDurationCode, Employee.Currency.CurrencyDecimals, IsRetroactiveMonth)

            ' A zero amount still goes through the allowance branch, so the "BSD" allowance line
            ' is updated with 0.
            If IncreaseAmount < 0 Then
                UpdateEmployeeMonthlyPayrollDeduction(Employee, EmployeeMonthlyPayroll, ForPayrollMonth.PayMonth, ForPayrollMonth.PayMonth, BasicSalaryDifferenceDeduction.DeductionCode, Abs(IncreaseAmount), 0, 0, CDec(AllowanceDays), Commit)
            Else
                UpdateEmployeeMonthlyPayrollAllowance(Employee, EmployeeMonthlyPayroll, ForPayrollMonth.PayMonth, ForPayrollMonth.PayMonth, BasicSalaryDifferenceAllowance.AllowanceCode, Nothing, IncreaseAmount, 0, CDec(AllowanceDays), Commit)
            End If
        End Sub

        Private Function GetRetroactivePayrollMonthUpToCurrent(ClusterCode As String, PropertyCode As String, FromDate As Date) As List(Of PayrollMonth)
            Dim CurrentPayrollMonth As PayrollMonth = GetST().GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim PayrollMonths As List(Of PayrollMonth)
            ' Starting from the 1st keeps AddMonths stepping cleanly, whatever day of the month
            ' FromDate falls on.
            Dim MonthDate As Date = New Date(FromDate.Year, FromDate.Month, 1)

            PayrollMonths = New List(Of PayrollMonth)

            Do While MonthDate < CurrentPayrollMonth.FirstDate
                PayrollMonths.Add(GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, MonthDate))
                MonthDate = MonthDate.AddMonths(1)
            Loop

            Return PayrollMonths
        End Function

        Private Function GetEmployeeMovementIncreasesForPayrollCalculation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayrollMonth As PayrollMonth) As IQueryable(Of EmployeeMovementIncreas)
            Dim Increases As IQueryable(Of EmployeeMovementIncreas) = GetHR().GetEmployeeMovementIncreases(ClusterCode, PropertyCode, EmployeeNumber)
            Dim Result As IQueryable(Of EmployeeMovementIncreas)

            ' Takes increases starting after the month's first day and no later than its last day.
            ' It also takes any increase up to the last day whose movement is still unposted. An
            ' increase starting exactly on FirstDate is therefore included only while unposted.
            ' The query is deferred and runs when the caller iterates it.
            Result = Increases.Where(Function(Increase) (Increase.StartDate > PayrollMonth.FirstDate AndAlso Increase.StartDate <= PayrollMonth.LastDate) OrElse (Increase.StartDate <= PayrollMonth.LastDate AndAlso Increase.EmployeeMovement.Posted = False))

            Return Result
        End Function

        ''' <summary>
        ''' Counts the days between IncreaseStartDate and the month's last date that earn the "BSD"
        ''' allowance. It then subtracts unpaid vacation days in that window. Example: 20 allowance
        ''' days with 3 unpaid vacation days after the start date leaves 17.
        ''' </summary>
        Private Function GetIncreaseAllowanceDays(Employee As Employee, ForPayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, BasicSalaryDifferenceAllowance As Allowance, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, IncreaseStartDate As Date) As Object
            Dim AllowanceDays As Decimal = GetEmployeeAllowanceDaysByPayrollMonth(Employee, ForPayrollMonth, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, BasicSalaryDifferenceAllowance, IncreaseStartDate, ForPayrollMonth.LastDate, True)
            Dim AllowanceVacationTypeCodes As List(Of String) = BasicSalaryDifferenceAllowance.AllowanceVacationTypes.Select(New Func(Of AllowanceVacationType, String)(AddressOf SelectAllowanceVacationTypeCode)).ToList()
            Dim EmployeeVacations As IQueryable(Of EmployeeVacation) = GetHR().GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
            Dim UnpaidVacations As IQueryable(Of EmployeeVacation)
            Dim VacationToDate As Date, VacationFromDate As Date

            ' Unpaid vacation types listed on the allowance itself are excluded here, so they
            ' don't reduce the days.
            UnpaidVacations = EmployeeVacations.Where(Function(vacation) vacation.VacationType.Paid = False AndAlso Not AllowanceVacationTypeCodes.Contains(vacation.VacationTypeCode))

            ' VacationFromDate and VacationToDate are filled by this call through their
            ' by-reference parameters.
            GetHR().GetEmployeeMonthVacationPeriod(Employee, ForPayrollMonth, VacationFromDate, VacationToDate)

            ' Moves the vacation window forward so that vacation taken before the increase started
            ' isn't subtracted.
            If IncreaseStartDate > VacationFromDate Then VacationFromDate = IncreaseStartDate

            AllowanceDays = AllowanceDays - GetHR().GetEmployeeVacationDays(UnpaidVacations.ToList(), VacationFromDate, VacationToDate, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)

            Return AllowanceDays
        End Function

        ''' <summary>
        ''' Recalculates every overtime record against the payroll without committing each one, then
        ''' saves once with the caller's flag.
        ''' </summary>
        Private Sub RecalculateEmployeeOvertime(EmployeeOvertime As List(Of Overtime), EmployeeMonthlyPayroll As MonthlyPayroll, Commit As Boolean)
            For Each OvertimeRecord As Overtime In EmployeeOvertime
                GetHR().CalculateOvertimesheet(OvertimeRecord, EmployeeMonthlyPayroll, False)
            Next

            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Rebuilds the employee's overtime for the pay month and books its total days and amount
        ''' as a single overtime allowance line.
        ''' </summary>
        Private Sub CalculateEmployeeOvertimeAllowance(Employee As Employee, PayrollMonth As PayrollMonth, MonthlyPayroll As MonthlyPayroll, OvertimeAllowance As Allowance, Commit As Boolean)
            Dim EmployeeOvertime As List(Of Overtime), CalculatedRateOvertime As List(Of Overtime), AssignedRateOvertime As List(Of Overtime)
            Dim OvertimeAmount As Decimal, OvertimeDays As Decimal
            Dim OvertimeDaysSum As Decimal?

            Try
                If SuspnededEmployee Then
                    Return
                End If

                CalculatedRateOvertime = GetOvertimewithCalculatedRateByPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth).Where(Function(Overtime) Overtime.EmployeeNumber = Employee.EmployeeNumber).ToList()

                ' Calculated-rate records are refreshed from the current payroll before any totals
                ' are taken from them.
                RecalculateEmployeeOvertime(CalculatedRateOvertime, MonthlyPayroll, False)

                ConvertAccruedOvertime(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber, 0, False)

                ' Assigned-rate overtime is read only after ConvertAccruedOvertime has run.
                AssignedRateOvertime = GetOvertimewithAssignedRateByPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth).Where(Function(Overtime) Overtime.EmployeeNumber = Employee.EmployeeNumber).ToList()

                EmployeeOvertime = CalculatedRateOvertime.Concat(AssignedRateOvertime).ToList()

                ' Sum over nullable values ignores nulls and yields 0 when nothing matches.
                ' GetValueOrDefault then turns a null result into 0 days.
                OvertimeDaysSum = EmployeeOvertime.Where(New Func(Of Overtime, Boolean)(AddressOf OvertimeDaysFilter)).Select(New Func(Of Overtime, Decimal?)(AddressOf OvertimeDaysSelector)).Sum()
                OvertimeDays = OvertimeDaysSum.GetValueOrDefault()
                OvertimeAmount = EmployeeOvertime.Where(New Func(Of Overtime, Boolean)(AddressOf OvertimeAmountFilter)).Select(New Func(Of Overtime, Decimal)(AddressOf OvertimeAmountSelector)).Sum()

                ' The allowance is written with Commit False, and the SaveChanges call that
                ' follows applies the caller's Commit flag.
                UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, OvertimeAllowance.AllowanceCode, Nothing, OvertimeAmount, 0, OvertimeDays, False)

                SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeOvertimeAllowance").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

    End Class

End Namespace
