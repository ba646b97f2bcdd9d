' Maintains an employee's monthly payroll record: building it from employee and payroll-month
' data, validating and persisting it, and resetting it before a recalculation. Insert and update
' paths share the same steps: fill basic fields, optionally fill calculation fields, validate,
' then hand the entity to MonthlyPayrollPrst on the shared DataContext.
' ClearEmployeePreviousCalculationData undoes a previous run. It deletes vacation adjustment rows,
' returns deduction and allowance lines to their entered amounts and drops empty lines.
' PreparePayrollMonth derives the payroll month's period dates and default exchange rates and
' saves them in one step.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports System.Linq.Expressions
Imports System.Data.Entity

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

        ''' <summary>
        ''' Resets an employee's month to its pre-calculation state so that a new calculation starts
        ''' from entered data only. All changes go through the same context, and Commit decides
        ''' whether UpdateMonthlyPayroll and the vacation deletions save immediately.
        ''' </summary>
        Public Sub ClearEmployeePreviousCalculationData(ByVal Employee As Entities.Employee, _
                                                        ByVal PayrollMonth As Entities.PayrollMonth, _
                                                        ByVal Commit As Boolean)

            Try
                Dim MonthlyPayroll As MonthlyPayroll
                ' GetMonthlyPayroll returns Nothing when no row exists, so the next line then
                ' fails, and the Catch below rewraps that failure as a
                ' PayrollCalculationException.
                MonthlyPayroll = GetMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

                ' Tax, bank transfer and social security share rows are entirely produced by
                ' calculation, so they are removed rather than reset.
                MonthlyPayroll.MonthlyPayrollTaxCalculations.Clear()
                MonthlyPayroll.MonthlyPayrollBankTransfers.Clear()
                MonthlyPayroll.MonthlyPayrollSSShareDetails.Clear()


                MonthlyPayroll.TaxableIncome = 0
                MonthlyPayroll.IncomeTax = 0

                ClearNonCashLoanPayments(Employee, PayrollMonth)


                Dim EmployeeVacations As List(Of EmployeeVacation)

                ' Vacation rows with these adjustment flags belong to the month's calculation and
                ' are collected so they can be deleted. ToList runs each query at once, so the
                ' list is fixed before any row is deleted.
                EmployeeVacations = GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                       Employee.PropertyCode, _
                                                                       Employee.EmployeeNumber, _
                                                                       PayrollMonth.PayMonth, "U").ToList

                EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                              Employee.PropertyCode, _
                                                                              Employee.EmployeeNumber, _
                                                                              PayrollMonth.PayMonth, "R").ToList)


                EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                              Employee.PropertyCode, _
                                                                              Employee.EmployeeNumber, _
                                                                              PayrollMonth.PayMonth, "H").ToList)

                ' PayMonth is split on "/" and its first segment compared with "12". For example,
                ' "12/2024" also collects the "Y" and "Z" flagged rows, while "11/2024" does not.
                If PayrollMonth.PayMonth.Split("/"c)(0) = "12" Then
                    EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                                  Employee.PropertyCode, _
                                                                                  Employee.EmployeeNumber, _
                                                                                  PayrollMonth.PayMonth, "Y").ToList)

                    EmployeeVacations.AddRange(GetEmployeeVacationsByPayrollMonth(Employee.ClusterCode, _
                                                                                  Employee.PropertyCode, _
                                                                                  Employee.EmployeeNumber, _
                                                                                  PayrollMonth.PayMonth, "Z").ToList)

                End If



                For Each EmployeeVacation As EmployeeVacation In EmployeeVacations
                    ' Deletion goes through the HR manager, passing the caller's Commit flag for
                    ' each vacation.
                    GetHR().DeleteEmployeeVacation(EmployeeVacation, Nothing, False, Commit)
                Next

                ' Each deduction total is put back to its entered DeductionAmount, and the payroll
                ' total is rebuilt from those values. For example, lines entered as 50 and 0 give
                ' TotalDeductions = 50. DeductionAmount.Value throws if a line has no entered
                ' amount.
                Dim TotalDeductions As Decimal = 0

                For Each MonthlyPayrollDeduction As MonthlyPayrollDeduction In MonthlyPayroll.MonthlyPayrollDeductions
                    MonthlyPayrollDeduction.CalculatedAmount = 0
                    MonthlyPayrollDeduction.EmployerShareAmount = 0
                    MonthlyPayrollDeduction.DeductionDays = 0
                    MonthlyPayrollDeduction.CalculatedDeductionDays = 0
                    MonthlyPayrollDeduction.TotalAmount = MonthlyPayrollDeduction.DeductionAmount.Value
                    TotalDeductions += MonthlyPayrollDeduction.TotalAmount
                Next

                MonthlyPayroll.TotalDeductions = TotalDeductions

                ' The lines are copied to a list first because removing items from
                ' MonthlyPayrollDeductions while iterating it directly would invalidate the
                ' enumerator.
                Dim MonthlyPayrollDeductionList As New List(Of MonthlyPayrollDeduction)

                MonthlyPayrollDeductionList = MonthlyPayroll.MonthlyPayrollDeductions.ToList

                For Each MonthlyPayrollDeduction As MonthlyPayrollDeduction In MonthlyPayrollDeductionList
                    ' Lines whose reset total is zero carry nothing entered, so they are removed.
                    ' In the 50/0 example, only the 50 line remains.
                    If MonthlyPayrollDeduction.TotalAmount.GetValueOrDefault = 0 Then
                        MonthlyPayroll.MonthlyPayrollDeductions.Remove(MonthlyPayrollDeduction)
                    End If
                Next

                ' Mirrors the deduction reset for allowances. OriginalAmount is also cleared, so
                ' nothing from the previous calculation survives on the line.
                Dim TotalAllowances As Decimal = 0

                For Each MonthlyPayrollAllowance As MonthlyPayrollAllowance In MonthlyPayroll.MonthlyPayrollAllowances
                    MonthlyPayrollAllowance.CalculatedAmount = 0
                    MonthlyPayrollAllowance.CalculatedAllowanceDays = 0
                    MonthlyPayrollAllowance.TotalAmount = MonthlyPayrollAllowance.AllowanceAmount.Value
                    MonthlyPayrollAllowance.AllowanceDays = 0
                    MonthlyPayrollAllowance.OriginalAmount = Nothing

                    TotalAllowances += MonthlyPayrollAllowance.TotalAmount

                Next
                MonthlyPayroll.TotalAllowances = TotalAllowances

                Dim MonthlyPayrollAllowanceList As New List(Of MonthlyPayrollAllowance)
                MonthlyPayrollAllowanceList = MonthlyPayroll.MonthlyPayrollAllowances.ToList

                ' The same copy-then-remove pattern as for deductions; an allowance whose entered
                ' amount is zero is dropped.
                For Each MonthlyPayrollAllowance As MonthlyPayrollAllowance In MonthlyPayrollAllowanceList
                    If MonthlyPayrollAllowance.TotalAmount.Value = 0 Then
                        MonthlyPayroll.MonthlyPayrollAllowances.Remove(MonthlyPayrollAllowance)
                    End If
                Next

                ' The update repeats the required-field validation before persisting the reset
                ' record.
                UpdateMonthlyPayroll(MonthlyPayroll, Commit)

            Catch ex As Exception
                ' The operation name is looked up through SystemLexicon. The inner exception's
                ' message is preferred because persistence failures often carry the useful text
                ' there.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("ClearEmployeePreviousCalculationData").LexiconValue, _
                                                             If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

#Region " SpreadSheet Support Services "

        ''' <summary>
        ''' Creates a record holding only the basic employee snapshot, with none of the calculation
        ''' fields filled, for spreadsheet-driven entry.
        ''' </summary>
        Private Sub InsertMonthlyPayrollForSheets(ByVal ClusterCode As String, _
                                                  ByVal PropertyCode As String, _
                                                  ByVal PayMonth As String, _
                                                  ByVal EmployeeNumber As String, Commit As Boolean)

            Dim Employee As Entities.Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Dim PayrollMonth As Entities.PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim MonthlyPayrollEntity As New Entities.MonthlyPayroll
            SetMonthlyPayrollBasicData(Employee, PayrollMonth, MonthlyPayrollEntity)

            InsertMonthlyPayroll(MonthlyPayrollEntity, Commit)
        End Sub
#End Region

#Region " Monthly Payroll Persistance Services "

        ''' <summary>
        ''' Creates a fully populated record for calculation. After the insert, the entity is added
        ''' to Employee.MonthlyPayrolls, so code holding the same Employee sees the new row without
        ''' reloading.
        ''' </summary>
        Private Sub InsertMonthlyPayrollForCalculation(ByVal Employee As Entities.Employee, _
                                                       ByVal PayrollMonth As Entities.PayrollMonth, _
                                                       ByVal Commit As Boolean)
            Dim MonthlyPayrollEntity As New Entities.MonthlyPayroll

            SetMonthlyPayrollBasicData(Employee, PayrollMonth, MonthlyPayrollEntity)
            SetMonthlyPayrollCalculationData(Employee, PayrollMonth, MonthlyPayrollEntity)

            InsertMonthlyPayroll(MonthlyPayrollEntity, Commit)

            Employee.MonthlyPayrolls.Add(MonthlyPayrollEntity)
        End Sub

        ''' <summary>
        ''' Recomputes both field groups from the entity's own Employee and PayrollMonth navigation
        ''' properties, which therefore must be available on the passed entity.
        ''' </summary>
        Private Sub UpdateMonthlyPayrollForCalculation(ByVal MonthlyPayrollEntity As Entities.MonthlyPayroll, _
                                                       ByVal Commit As Boolean)

            SetMonthlyPayrollBasicData(MonthlyPayrollEntity.Employee, MonthlyPayrollEntity.PayrollMonth, MonthlyPayrollEntity)
            SetMonthlyPayrollCalculationData(MonthlyPayrollEntity.Employee, MonthlyPayrollEntity.PayrollMonth, MonthlyPayrollEntity)
            UpdateMonthlyPayroll(MonthlyPayrollEntity, Commit)
        End Sub

        ''' <summary>
        ''' ValidateInsertMonthlyPayroll runs before persistence, so duplicates and missing keys are
        ''' rejected without touching the context.
        ''' </summary>
        Private Sub InsertMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll, _
                                         ByVal Commit As Boolean)

            ValidateInsertMonthlyPayroll(MonthlyPayroll)

            Dim MonthlyPayrollPersistence As New MonthlyPayrollPrst(DataContext)
            MonthlyPayrollPersistence.Insert(MonthlyPayroll, Commit)

        End Sub

        Private Sub UpdateMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal Commit As Boolean)

            ValidateUpdateMonthlyPayroll(MonthlyPayroll)

            Dim MonthlyPayrollPersistence As New MonthlyPayrollPrst(DataContext)
            MonthlyPayrollPersistence.Update(MonthlyPayroll, Commit)

        End Sub

        ''' <summary>
        ''' (no comment)
        ''' </summary>
        Private Sub ClearEmployeeMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal Commit As Boolean)

        End Sub

        ''' <summary>
        ''' The key is ClusterCode, PropertyCode, PayMonth and EmployeeNumber. An existing row with
        ''' that key raises DuplicateKeyException, which is reported against EmployeeNumber.
        ''' </summary>
        Private Sub ValidateInsertMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            Dim CheckMonthlyPayroll As Entities.MonthlyPayroll = GetEmployeeMonthlyPayroll(MonthlyPayroll.ClusterCode, _
                                                                                           MonthlyPayroll.PropertyCode, _
                                                                                           MonthlyPayroll.PayMonth, _
                                                                                           MonthlyPayroll.EmployeeNumber)
            If Not CheckMonthlyPayroll Is Nothing Then Throw New DuplicateKeyException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.EmployeeNumber))

            ValidateMonthlyPayroll(MonthlyPayroll)

        End Sub

        Private Sub ValidateUpdateMonthlyPayroll(ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            ValidateMonthlyPayroll(MonthlyPayroll)

        End Sub

        ''' <summary>
        ''' The checks run in this order, and only the first empty field is reported. Because
        ''' OccupationCode is copied from the employee, an employee without an occupation cannot get
        ''' a payroll record.
        ''' </summary>
        Private Sub ValidateMonthlyPayroll(ByVal MonthlyPayroll As MonthlyPayroll)
            If String.IsNullOrEmpty(MonthlyPayroll.ClusterCode) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.ClusterCode))
            If String.IsNullOrEmpty(MonthlyPayroll.PropertyCode) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.PropertyCode))
            If String.IsNullOrEmpty(MonthlyPayroll.PayMonth) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.PayMonth))
            If String.IsNullOrEmpty(MonthlyPayroll.EmployeeNumber) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.EmployeeNumber))
            If String.IsNullOrEmpty(MonthlyPayroll.OccupationCode) Then Throw New RequiredFieldException(GetPropertyName(Of MonthlyPayroll, String)(Function(T) T.OccupationCode))
        End Sub

        ''' <summary>
        ''' Copies a snapshot of the employee's current attributes into the record, so later changes
        ''' to the employee do not alter this month's stored values.
        ''' </summary>
        Private Sub SetMonthlyPayrollBasicData(ByVal Employee As Entities.Employee, _
                                               ByVal PayrollMonth As Entities.PayrollMonth, _
                                               ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            MonthlyPayroll.ClusterCode = Employee.ClusterCode
            MonthlyPayroll.PropertyCode = Employee.PropertyCode
            MonthlyPayroll.PayMonth = PayrollMonth.PayMonth
            MonthlyPayroll.EmployeeNumber = Employee.EmployeeNumber
            MonthlyPayroll.CurrencyCode = Employee.CurrencyCode

            MonthlyPayroll.BasicSalary = Employee.CurrentBasicSalary
            MonthlyPayroll.EmployeeTypeCode = Employee.EmployeeTypeCode
            MonthlyPayroll.GradeCode = Employee.GradeCode
            MonthlyPayroll.PayrollUnitPropertyCode = Employee.PayrollUnitPropertyCode
            MonthlyPayroll.PayrollUnitID = Employee.PayrollUnitID
            MonthlyPayroll.OccupationCode = Employee.OccupationCode
            ' The exchange rate is the one stored for this pay month and the employee's currency
            ' code.
            MonthlyPayroll.ExchangeRate = GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode)
            MonthlyPayroll.UnitID = Employee.UnitID

            ' Payroll days are computed per employee for this month rather than copied from
            ' PayrollMonth.MonthPayrollDays.
            MonthlyPayroll.MonthPayrollDays = GetCalculatedEmployeeMonthPayrollDays(Employee, PayrollMonth)
        End Sub

        ''' <summary>
        ''' Fills the values the calculation depends on: social security salary, suspension,
        ''' termination and indemnity salary.
        ''' </summary>
        Private Sub SetMonthlyPayrollCalculationData(ByVal Employee As Entities.Employee, _
                                                     ByVal PayrollMonth As Entities.PayrollMonth, _
                                                     ByVal MonthlyPayroll As Entities.MonthlyPayroll)

            MonthlyPayroll.SSSalary = Employee.SSSalary
            MonthlyPayroll.SuspendSalary = SuspnededEmployee

            ' Employees in state "C" are marked not terminated. Employees in state "T" are marked
            ' terminated only when the termination date falls on or before the month's LastDate.
            ' For example, with LastDate on the 31st, termination on the 15th sets True, while a
            ' termination next month leaves Terminated unchanged. Other state codes also leave it
            ' unchanged.
            Select Case Employee.EmployeeStateCode
                Case "C"
                    MonthlyPayroll.Terminated = False
                Case "T"
                    Dim LDay As Date = PayrollMonth.LastDate

                    If Employee.TerminationDate <= LDay Then
                        MonthlyPayroll.Terminated = True
                    End If

            End Select

            ' The salary is rounded to the currency's decimal places, with halves rounded away
            ' from zero. For example, 1234.5675 with 3 decimals becomes 1234.568.
            If Employee.EligibleForIndemnity Then
                Dim IndemnitySalary As Decimal
                IndemnitySalary = GetEmployeeIndemnitySalary(Employee, PayrollMonth.PayMonth)

                MonthlyPayroll.IndemnitySalary = Math.Round(IndemnitySalary, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
            Else
                MonthlyPayroll.IndemnitySalary = 0
            End If

        End Sub

        ''' <summary>
        ''' Indemnity salary is the employee's salary for the month under the "IND" salary code.
        ''' </summary>
        Public Function GetEmployeeIndemnitySalary(ByVal Employee As Entities.Employee, _
                                                   ByVal PayMonth As String) As Decimal
            Return GetEmployeeSalary(Employee, PayMonth, "IND")
        End Function

        ''' <summary>
        ''' SingleOrDefault returns Nothing when the employee has no row for the month and throws if
        ''' more than one row matches.
        ''' </summary>
        Private Function GetMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Entities.MonthlyPayroll

            Dim MonthlyPayrolls As IQueryable(Of Entities.MonthlyPayroll) = GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth)

            Return (From Month In MonthlyPayrolls Where Month.EmployeeNumber = EmployeeNumber).SingleOrDefault

        End Function

#End Region

#Region " Private "

        ''' <summary>
        ''' A null or empty AdjustmentFlag skips the flag filter and returns every vacation in the
        ''' pay month. The result is a deferred query, evaluated only when enumerated.
        ''' </summary>
        Private Function GetEmployeeVacationsByPayrollMonth(ByVal ClusterCode As String, _
                                                            ByVal PropertyCode As String, _
                                                            ByVal EmployeeNumber As String, _
                                                            ByVal PayMonth As String, _
                                                            ByVal AdjustmentFlag As String) As IQueryable(Of Entities.EmployeeVacation)

            Dim EmployeeVacations As IQueryable(Of Entities.EmployeeVacation)

            EmployeeVacations = GetHR().GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)

            Dim result As IQueryable(Of Entities.EmployeeVacation) = From vacation In EmployeeVacations Where vacation.PayMonth = PayMonth AndAlso (String.IsNullOrEmpty(AdjustmentFlag) OrElse vacation.AdjustmentFlag = AdjustmentFlag)

            Return result

        End Function

#End Region

        ''' <summary>
        ''' Both steps run with Commit = False so their changes stay pending, and the single
        ''' SaveChanges(Commit) then persists them together or not at all. Failures are rewrapped
        ''' like those in ClearEmployeePreviousCalculationData.
        ''' </summary>
        Private Sub PreparePayrollMonth(ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try

                UpdatePayrollMonthPeriodDetails(PayrollMonth, False)
                InsertPayrollMonthDefaultExchangeRates(PayrollMonth, False)
                SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("PreparePayrollMonth").LexiconValue, _
                                                            If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

        Private Sub UpdatePayrollMonthPeriodDetails(ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            ' The cut-off day and the calendar-adjustment setting from the main setup drive how
            ' GetCalculatedMonthDates chooses the four dates, which it returns through the ByRef
            ' arguments.
            Dim MainSetup As MainSetup = GetST().GetMainSetup(PayrollMonth.ClusterCode, _
                                                              PayrollMonth.PropertyCode)

            Dim ActualStartDate, ActualEndDate, ActualFirstDate, ActualLastDate As Date
            GetST().GetCalculatedMonthDates(PayrollMonth.ClusterCode, _
                                            PayrollMonth.PropertyCode, _
                                            PayrollMonth.PayMonth, _
                                            ActualFirstDate, _
                                            ActualLastDate, _
                                            ActualStartDate, _
                                            ActualEndDate, _
                                            MainSetup.MonthCutOffDay, _
                                            MainSetup.AutoAdjustVacationDaysAccordingtoCalendarDays)

            PayrollMonth.StartDate = ActualStartDate

            PayrollMonth.EndDate = ActualEndDate

            PayrollMonth.FirstDate = ActualFirstDate
            PayrollMonth.LastDate = ActualLastDate

            ' Both counts are inclusive. For example, a period from the 1st to the 30th gives 30
            ' days, and the same date for start and end gives 1.
            PayrollMonth.MonthVacationDays = DateDiff(DateInterval.Day, ActualStartDate, ActualEndDate) + 1
            PayrollMonth.MonthCalendarDays = DateDiff(DateInterval.Day, ActualFirstDate, ActualLastDate) + 1
            ' Payroll days are calculated only after the new dates and day counts have been stored
            ' on the entity.
            PayrollMonth.MonthPayrollDays = GetCalculatedMonthPayrollDays(PayrollMonth)
            UpdatePayrollMonth(PayrollMonth, Commit)
        End Sub

    End Class
End Namespace
