' Validates and deletes monthly vacation accrual payments in payroll, and maintains the
' system-added vacation adjustment that goes with each payment. Validation first checks that the
' payroll month accepts transactions for the employee. It then recomputes the vacation day rate
' from the employee, the vacation type, the main setup's month-days mode and the payroll month,
' and requires the submitted rate, days and amount to agree with it. The adjustment helpers locate
' their record by employee, vacation type, flag "P" and the payroll month's end date, so insert,
' delete and update must all use the same PayMonth to find one another's records.
Imports System.Transactions
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Base.Enums
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.DTO
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Core.Framework.Infrastructure
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "MonthlyPayrollAccrualPayment"

#Region "Validations Methods"

        ''' <summary>
        ''' Checks run in order, and the first failure throws; Amount is the posted total, compared
        ''' against PayRate times PaidDays.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment As MonthlyPayrollAccrualPayment, Amount As Decimal)

            Me.ValidatePayrollMonthTransaction(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.PayMonth, MonthlyPayrollAccuralPayment.EmployeeNumber)

            ' Each null check must come before its negative check: comparing Nothing with 0 yields
            ' Nothing, which If treats as False, so a missing value would slip past the "< 0" test
            ' alone.
            If MonthlyPayrollAccuralPayment.PayRate Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAccrualPayment, Decimal?)(Function(T) T.PayRate))
            End If
            If MonthlyPayrollAccuralPayment.PayRate < 0 Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAccrualPayment, Decimal?)(Function(T) T.PayRate))
            End If
            If MonthlyPayrollAccuralPayment.PaidDays Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAccrualPayment, Decimal?)(Function(T) T.PaidDays))
            End If
            If MonthlyPayrollAccuralPayment.PaidDays < 0 Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAccrualPayment, Decimal?)(Function(T) T.PaidDays))
            End If
            If MonthlyPayrollAccuralPayment.PaymentSalary Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAccrualPayment, Decimal?)(Function(T) T.PaymentSalary))
            End If
            If MonthlyPayrollAccuralPayment.PaymentSalary < 0 Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAccrualPayment, Decimal?)(Function(T) T.PaymentSalary))
            End If
            ' The employee's currency decimals set the precision for both the rate comparison and
            ' the amount comparison below.
            Dim CurrencyDecimals = Me.GetHR().GetEmployee(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.EmployeeNumber).Currency.CurrencyDecimals

            Dim MST = GetST()
            Dim Salary = Me.GetEmployeeAccuralPaymentSalary(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.EmployeeNumber, MonthlyPayrollAccuralPayment.PayMonth)
            Dim VT = MST.GetVacationType(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.VacationTypeCode)
            Dim MSTM = MST.GetMainSetup(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode)

            Dim MDM = MSTM.MonthDaysMode.MonthDaysModeCode
            Dim M = GetHR().GetEmployee(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.EmployeeNumber)
            Dim PM = MST.GetPayrollMonth(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.PayMonth)
            ' The overload is called with Rounding True, so EVDR arrives already rounded and
            ' multiplied by the vacation type's paid vacation factor; the entitlement days come
            ' from the employee's entitlement for this vacation type.
            Dim EVDR = Me.GetEmployeeVacationDayRate(VT.CostModeCode, MDM, M.OffDaysPerMonth, Me.GetCalculatedEmployeeMonthPayrollDays(M, PM), Me.GetEmployeeVacationEntitlementDays(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.EmployeeNumber, MonthlyPayrollAccuralPayment.VacationTypeCode), M.Currency.CurrencyDecimals, Salary, True, VT.PaidVacationFactor)

            Dim Amount2Round = Math.Round(EVDR, CurrencyDecimals, MidpointRounding.AwayFromZero)
            ' Exact equality after rounding away from zero: with a computed rate of 33.3333 and 2
            ' decimals the expected value is 33.33, so 33.33 passes and 33.3 throws; the exception
            ' carries EVDR.
            If Not MonthlyPayrollAccuralPayment.PayRate = Amount2Round Then
                Throw New InvalidPayRateValue(EVDR)
            End If

            ' Accrued days also depend on the employee's state and termination date, so the same
            ' month can give a terminated employee a different limit.
            Dim AccruedDays = Me.GetAccruedDays(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.PayMonth, MonthlyPayrollAccuralPayment.EmployeeNumber, MonthlyPayrollAccuralPayment.VacationTypeCode, M.EmployeeStateCode, M.TerminationDate)

            ' Paying exactly the accrued days is allowed; only a larger number fails.
            If MonthlyPayrollAccuralPayment.PaidDays > AccruedDays Then
                Throw New PaidDaysMustBeLessThanAccruedDays
            End If
            ' Both operands were checked non-null above, so DS.Value is safe; e.g. 33.33 × 2.5 =
            ' 83.325, which rounds away from zero to 83.33, so Amount must be 83.33.
            Dim DS = MonthlyPayrollAccuralPayment.PayRate * MonthlyPayrollAccuralPayment.PaidDays

            If Not Amount = Math.Round(DS.Value, CurrencyDecimals, MidpointRounding.AwayFromZero) Then
                Throw New InvalidAmountValue(DS)
            End If

        End Sub

        ''' <summary>
        ''' Deletion only requires the payroll month to accept transactions for this employee; the
        ''' stored values are not re-checked.
        ''' </summary>
        Private Sub ValidateDeleteMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment As MonthlyPayrollAccrualPayment)
            Me.ValidatePayrollMonthTransaction(MonthlyPayrollAccuralPayment.ClusterCode, MonthlyPayrollAccuralPayment.PropertyCode, MonthlyPayrollAccuralPayment.PayMonth, MonthlyPayrollAccuralPayment.EmployeeNumber)
        End Sub

#End Region

        ''' <summary>
        ''' Validation runs before the persistence object is created, so a closed month throws
        ''' without touching the data context; Commit is passed straight to Delete.
        ''' </summary>
        Private Sub DeleteMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment As MonthlyPayrollAccrualPayment, Commit As Boolean)
            Me.ValidateDeleteMonthlyPayrollAccuralPayment(MonthlyPayrollAccuralPayment)


            Dim PMAPrst = New MonthlyPayrollAccrualPaymentPrst(Me.DataContext)
            PMAPrst.Delete(MonthlyPayrollAccuralPayment, Commit)

        End Sub

        ''' <summary>
        ''' Only vacation types that are accrued and have a payment allowance code qualify; the
        ''' result stays a deferred query over the ST vacation types.
        ''' </summary>
        Private Function GetVacationTypesForAccuralPayment(ClusterCode As String, PropertyCode As String) As IQueryable(Of VacationType) Implements IPR.GetVacationTypesForAccuralPaymentsSheet

            Dim upperresult = Me.GetST().GetVacationTypes(ClusterCode, PropertyCode)

            Dim result = From V In upperresult.Where(Function(V) V.Accrued = True AndAlso Not V.PaymentAllowanceCode Is Nothing)

            Return result
        End Function

        ''' <summary>
        ''' Wraps the seven-argument overload, then applies the paid vacation factor; e.g. a base
        ''' rate of 40 with factor 1.5 gives 60, rounded to currency decimals only when Rounding is
        ''' True.
        ''' </summary>
        Private Function GetEmployeeVacationDayRate(CostModeCode As String, MonthDaysMode As String, OffDaysPerMonth As Integer, MonthPayrollDays As Integer, VacationEntitlementDays As Decimal, CurrencyDecimals As Integer, PaymentSalary As Decimal, Rounding As Boolean, PaidVacatoinFactor As Decimal) As Decimal

            Dim Amount = Me.GetEmployeeVacationDayRate(CostModeCode, MonthDaysMode, OffDaysPerMonth, MonthPayrollDays, VacationEntitlementDays, CurrencyDecimals,
                                                       PaymentSalary
                                                       )
            Amount = Amount * PaidVacatoinFactor

            If Rounding Then
                Return Math.Round(Amount, CurrencyDecimals, MidpointRounding.AwayFromZero)
            End If
            Return Amount
        End Function

        Private Sub InsertVacationFromAccrualPayment(ClusterCode As String, PropertyCode As String,
                                                     EmployeeNumber As String, PayMonth As String, VacationDays As Integer, vacationTypeCode As String, Commit As Boolean)

            Dim ETR As New EmployeeVacation
            ETR.ClusterCode = ClusterCode
            ETR.PropertyCode = PropertyCode
            ETR.EmployeeNumber = EmployeeNumber
            ' The payroll month's end date is the lookup key that DeleteVacationFromAccrualPayment
            ' and UpdateVacationFromAccrualPayment use to find this record again, so it must stay
            ' in step with them.
            ETR.StartDate = Me.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate
            ETR.EndDate = Nothing

            ' Flag "P" marks the entry as coming from an accrual payment; the lookups below search
            ' by this flag.
            ETR.AdjustmentFlag = "P"
            ETR.Credit = False
            ' Paid days are stored as a negative adjustment that reduces the balance, e.g. 3 paid
            ' days become -3.
            ETR.VacationDays = -1 * VacationDays
            ETR.VacationTypeCode = vacationTypeCode
            ETR.AddedBySystem = True
            Me.GetHR().InsertEmployeeVacation(ETR, Commit)

        End Sub

        Private Sub DeleteVacationFromAccrualPayment(ClusterCode As String, PropertyCode As String,
                                                     EmployeeNumber As String, PayMonth As String, vacationTypeCode As String, Commit As Boolean)

            ' Deleting when no matching record exists does nothing, so callers need not check
            ' first.
            Dim ETR = Me.GetHR().GetEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, vacationTypeCode, "P", Me.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate)
            If Not ETR Is Nothing Then
                Me.GetHR().DeleteEmployeeVacation(ETR, Commit)
            End If


        End Sub

        Private Sub UpdateVacationFromAccrualPayment(ClusterCode As String, PropertyCode As String,
                                                     EmployeeNumber As String, PayMonth As String, VacationDays As Integer, vacationTypeCode As String, Commit As Boolean)
            ' Update replaces rather than edits: any existing "P" record for that month end is
            ' deleted and a fresh one inserted, so with no prior record this acts as a plain
            ' insert.
            Dim ETR = Me.GetHR().GetEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, vacationTypeCode, "P", Me.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate)
            If Not ETR Is Nothing Then
                Me.DeleteVacationFromAccrualPayment(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, vacationTypeCode, Commit)
            End If
            Me.InsertVacationFromAccrualPayment(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, VacationDays, vacationTypeCode, Commit)

        End Sub

#End Region

    End Class
End Namespace
