' Payroll-month support for the PR business manager: it works out a month's day count, keeps
' per-month exchange rates, and prepares a payroll month for calculation. The public
' PrepareForPayrollCalculation validates the request, loads the payroll month, employees and
' setups, and then calls a private overload. That overload runs the preparation steps in a fixed
' order inside one new transaction and ends by working out the service charge rate. The
' exchange-rate helpers build on one filtered query, narrowed to a single currency for the
' existence check and the insert validation. Every persistence object is built on the shared
' DataContext, and the Commit flags decide when changes are saved.
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Core
Imports System.Linq.Expressions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces
Imports System.Transactions
Imports System.Data.Entity

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits Base.BusinessManagerBase
        Implements IPR

        ''' <summary>
        ''' Picks the day count from MainSetup.MonthDaysModeCode. Mode "1" counts the actual days in
        ''' the month, modes "2" and "4" use 30, and mode "3" uses an average month. Any other code
        ''' leaves the value at zero.
        ''' </summary>
        Private Function GetCalculatedMonthPayrollDays(ByVal PayrollMonth As PayrollMonth)
            Dim Setup As MainSetup = GetST().GetMainSetup(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
            Dim MonthPayrollDays As Decimal
            Select Case Setup.MonthDaysModeCode
                Case "1"
                    ' DateDiff counts the gaps between the two dates, so adding 1 includes both
                    ' ends: from the 1st to the 31st gives 30 + 1 = 31 days.
                    MonthPayrollDays = DateDiff(DateInterval.Day, PayrollMonth.FirstDate, PayrollMonth.LastDate) + 1
                Case "2"
                    MonthPayrollDays = 30
                Case "3"
                    ' 365 / 12 = 30.41666…, which rounds to 30.42 at two decimals.
                    MonthPayrollDays = Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero)
                Case "4"
                    MonthPayrollDays = 30
            End Select
            Return MonthPayrollDays
        End Function

        Private Sub UpdatePayrollMonth(ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            ' Validation runs first, so nothing is written for a closed month.
            ValidateUpdatePayrollMonth(PayrollMonth)
            Dim PayrollMonthPrst = New Persistence.DBContext.PayrollMonthPrst(DataContext)
            PayrollMonthPrst.Update(PayrollMonth, Commit)
        End Sub

        Private Sub ValidateUpdatePayrollMonth(ByVal PayrollMonth As PayrollMonth)
            ' A month is matched by cluster, property and pay month, and any change to a closed
            ' month is rejected with an exception.
            If PayrollMonthIsClosed(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth) Then
                Throw New TransactionInClosedMonthException
            End If
        End Sub

        Public Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double Implements IPR.GetExchangeRateByMonth
            ' Hands the lookup to the ST manager.
            Return GetST.GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, CurrencyCode)
        End Function

        Private Function GetMonthlyExchangeRates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyExchangeRate)
            Dim MonthlyExchangeRatePrst = New MonthlyExchangeRatePrst(DataContext)
            ' The query is deferred and only runs when it is enumerated, so GetMonthlyExchangeRate
            ' can add its currency filter and still send one database query.
            Return From ExchangeRate In MonthlyExchangeRatePrst.GetAll
                         Where ExchangeRate.ClusterCode = ClusterCode _
                            AndAlso ExchangeRate.PropertyCode = PropertyCode _
                            AndAlso ExchangeRate.PayMonth = PayMonth

        End Function

        ''' <summary>
        ''' Seeds a month's exchange rates from the rates stored on the property's currencies. A
        ''' currency that already has a rate for the month is skipped, so a second call adds only
        ''' the missing ones.
        ''' </summary>
        Private Sub InsertPayrollMonthDefaultExchangeRates(ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            Dim Property_ As [Property] = GetST().GetProperty(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
            Dim PropertyCurrencies As List(Of PropertyCurrency) = Property_.PropertyCurrencies.ToList
            ' With no property currencies the method returns before SaveChanges, so the Commit
            ' flag has no effect.
            If PropertyCurrencies.Count = 0 Then
                Exit Sub
            End If
            For Each PropertyCurrency As PropertyCurrency In PropertyCurrencies
                If ExchangeRateExists(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, PropertyCurrency.CurrencyCode) Then
                    Continue For
                Else
                    ' Each insert passes False, so all new rates are saved together by the single
                    ' SaveChanges below.
                    InsertMonthlyExchangeRate(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, PropertyCurrency.CurrencyCode, PropertyCurrency.ExchangeRate, False)
                End If
            Next
            SaveChanges(Commit)
        End Sub

        Private Function GetMonthlyExchangeRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As MonthlyExchangeRate
            ' SingleOrDefault returns Nothing when the month has no rate for the currency, and
            ' throws if more than one row matches the same four keys.
            Return (From ExchangeRate In GetMonthlyExchangeRates(ClusterCode, PropertyCode, PayMonth)
                           Where ExchangeRate.CurrencyCode = CurrencyCode).SingleOrDefault
        End Function

        Private Function ExchangeRateExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Boolean
            Dim ExchangeRate As MonthlyExchangeRate = GetMonthlyExchangeRate(ClusterCode, PropertyCode, PayMonth, CurrencyCode)
            Return ExchangeRate IsNot Nothing
        End Function

        Private Sub InsertMonthlyExchangeRate( _
            ByVal ClusterCode As String, _
            ByVal PropertyCode As String, _
            ByVal PayMonth As String, _
            ByVal CurrencyCode As String, _
            ByVal ExchangeRate As Decimal, _
            ByVal Commit As Boolean)

            ' Builds the new rate from the four key values and the rate passed in.
            Dim MonthlyPayrollExchangeRate As New MonthlyExchangeRate With {.ClusterCode = ClusterCode, _
                                                                            .PropertyCode = PropertyCode, _
                                                                            .PayMonth = PayMonth, _
                                                                            .CurrencyCode = CurrencyCode, _
                                                                            .ExchangeRate = ExchangeRate}
            ' Validation runs before the insert, so duplicates and rates that are not positive
            ' never reach persistence.
            ValidateInsertMonthlyExchangeRate(MonthlyPayrollExchangeRate)
            Dim MonthlyExchangeRatePrst = New MonthlyExchangeRatePrst(DataContext)
            MonthlyExchangeRatePrst.Insert(MonthlyPayrollExchangeRate, Commit)
        End Sub

        Private Sub ValidateInsertMonthlyExchangeRate(ByVal MonthlyPayrollExchangeRate As MonthlyExchangeRate)
            Dim ExchangeRate As MonthlyExchangeRate = GetMonthlyExchangeRate(MonthlyPayrollExchangeRate.ClusterCode, _
                                                                             MonthlyPayrollExchangeRate.PropertyCode, _
                                                                             MonthlyPayrollExchangeRate.PayMonth, _
                                                                             MonthlyPayrollExchangeRate.CurrencyCode)
            ' A rate that already exists for the same cluster, property, month and currency raises
            ' a duplicate-key error naming CurrencyCode.
            If ExchangeRate IsNot Nothing Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyExchangeRate, String)(Function(T) T.CurrencyCode))
            End If
            ValidateMonthlyExchangeRate(MonthlyPayrollExchangeRate)
        End Sub

        Private Sub ValidateMonthlyExchangeRate(ByVal MonthlyExchangeRate As MonthlyExchangeRate)
            ' Rejects zero as well as negative rates: 0 and -1.5 both throw, and 0.01 passes.
            If MonthlyExchangeRate.ExchangeRate <= 0 Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyExchangeRate, Double)(Function(T) T.ExchangeRate))
            End If
        End Sub

        ''' <summary>
        ''' Public entry point. The service charge amount is checked only when the property uses
        ''' service charge.
        ''' </summary>
        Public Sub PrepareForPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) Implements IPR.PrepareForPayrollCalculation
            Dim ServiceChargeSetup As ServiceChargeSetup

            Dim STManager As Interfaces.ST.IST = GetST()
            ServiceChargeSetup = STManager.GetServiceChargeSetup(ClusterCode, PropertyCode)

            ' Validation runs before any data is loaded, so a failed check leaves nothing
            ' prepared.
            ValidatePayrollCalculation(ClusterCode, PropertyCode, PayMonth)
            If ServiceChargeSetup.UseServiceCharge Then
                ValidateServiceChargeAmount(ClusterCode, PropertyCode, PayMonth)
            End If

            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim Employees As List(Of Employee) = GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth).ToList
            Dim Setup As PayrollSetup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
            Dim MainSetup As MainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
            Dim ServiceChargeAllowance As Allowance = Nothing
            ' The service charge allowance comes from the property's "SCH" significant allowance.
            ' If none is set up, the allowance stays Nothing and the private overload skips the
            ' rate calculation.
            Dim PropertySignificantAllowance As PropertySignificantAllowance = GetST().GetPropertySignificantAllowance(ClusterCode, PropertyCode, "SCH")
            If PropertySignificantAllowance IsNot Nothing Then
                ServiceChargeAllowance = PropertySignificantAllowance.Allowance
            End If

            PrepareForPayrollCalculation(PayrollMonth, Employees, Setup.Currency, MainSetup, ServiceChargeSetup, ServiceChargeAllowance)
        End Sub

        ''' <summary>
        ''' Runs the preparation steps in order: clear the message log, prepare the month,
        ''' recalculate basic salaries, prepare each employee's monthly payroll, apply movements,
        ''' and then work out the service charge rate. Each step later in the chain works on the
        ''' state left by the ones before it.
        ''' </summary>
        Private Sub PrepareForPayrollCalculation( _
                                                ByVal PayrollMonth As PayrollMonth, _
                                                ByVal Employees As List(Of Employee), _
                                                ByVal MasterCurrency As Currency, _
                                                ByVal MainSetup As MainSetup, _
                                                ByVal ServiceChargeSetup As ServiceChargeSetup, _
                                                ByVal ServiceChargeAllowance As Allowance)
            Try
                ' The timeout is set to TimeSpan.MaxValue so a long preparation is not cut short
                ' by the timeout, and ReadCommitted sets the isolation level.
                Dim TransactionOptions As New TransactionOptions With {.Timeout = TimeSpan.MaxValue, _
                                                                       .IsolationLevel = Transactions.IsolationLevel.ReadCommitted}
                ' RequiresNew opens its own transaction. Each step saves with Commit set to True,
                ' but those saves become permanent only if Scope.Complete is reached, and any
                ' exception rolls all of them back together.
                Using Scope As New TransactionScope(TransactionScopeOption.RequiresNew, TransactionOptions)
                    ' With the connection opened by hand, Entity Framework keeps using this one
                    ' open connection for each save inside the scope instead of opening and
                    ' closing it on every call.
                    DataContext.Database.Connection.Open()
                    ClearMessagesLog(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, True)

                    PreparePayrollMonth(PayrollMonth, True)

                    RecalculateEmployeesCurrenctBasicSalary(PayrollMonth, Employees, True)

                    PrepareEmployeesMonthlyPayrollForCalculation(PayrollMonth, Employees, True)

                    ApplyEmployeesMovements(PayrollMonth, Employees, True)

                    ' The rate is worked out only when service charge is in use and the "SCH"
                    ' allowance was found.
                    If ServiceChargeSetup.UseServiceCharge AndAlso ServiceChargeAllowance IsNot Nothing Then
                        CalculateServiceChargeRate(PayrollMonth, _
                                                   MainSetup.MonthDaysModeCode, _
                                                   MainSetup.AccruedVacationOnOffDaysPaid, _
                                                   MainSetup.PayrollCalculationModeID, _
                                                   MasterCurrency, _
                                                   ServiceChargeSetup, _
                                                   ServiceChargeAllowance, _
                                                   True)
                    End If
                    Scope.Complete()
                End Using
            Catch ex As Exception
                ' Every failure is reported as a PayrollCalculationException with a lexicon title.
                ' The message is taken from the inner exception when there is one, and from the
                ' caught exception otherwise.
                Throw New PayrollCalculationException(New Extensions.AnonymousTypes.SystemLexicon("PrepareForPayrollCalculation").LexiconValue, _
                                                      If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' For a fixed amount the rate is zero. Otherwise the rate is the eligible amount divided
        ''' by the total points. Example: SCAmount 10000 minus casual 1000, fixed 2000 and
        ''' termination 500 leaves 6500, and 6500 / 130 points gives a rate of 50.
        ''' </summary>
        Private Sub CalculateServiceChargeRate( _
                                        ByVal PayrollMonth As PayrollMonth, _
                                        ByVal MonthDaysModeCode As String, _
                                        ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
                                        ByVal PayrollCalculationMode As Constants.PayrollCalculationModes, _
                                        ByVal MasterCurrency As Currency, _
                                        ByVal ServiceChargeSetup As ServiceChargeSetup, _
                                        ByVal ServiceChargeAllowance As Allowance, _
                                        ByVal Commit As Boolean)

            If ServiceChargeSetup.FixedAmount Then
                PayrollMonth.SCRate = 0
                ' The setup's ApproximateRate follows the month's rate only when UpdateRateMonthly
                ' is set.
                If ServiceChargeSetup.UpdateRateMonthly Then
                    ServiceChargeSetup.ApproximateRate = 0
                End If
                SaveChanges(Commit)
            Else
                ' The amount is nullable. If SCAmount is Nothing, every subtraction also gives
                ' Nothing and the test below is not True, so the rate becomes 0.
                Dim EligibleAmount As Decimal?
                EligibleAmount = PayrollMonth.SCAmount
                EligibleAmount -= GetTotalCasualServiceChargeAmount(PayrollMonth, MasterCurrency)
                EligibleAmount -= GetTotalActualFixedServiceChargeAmount(PayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, PayrollCalculationMode, MasterCurrency, ServiceChargeSetup, ServiceChargeAllowance)
                EligibleAmount -= GetTotalTerminationServiceChargeAmount(PayrollMonth, ServiceChargeAllowance)

                Dim TotalPoints As Decimal
                TotalPoints = GetTotalActualServiceChargePoints(PayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, PayrollCalculationMode, MasterCurrency, ServiceChargeSetup, ServiceChargeAllowance)
                Dim SCRate As Decimal
                ' Zero points would cause a division by zero, and an eligible amount of zero or
                ' less has nothing to share, so both cases give a rate of 0.
                If TotalPoints <> 0 AndAlso EligibleAmount > 0 Then
                    SCRate = EligibleAmount / TotalPoints
                Else
                    SCRate = 0
                End If
                PayrollMonth.SCRate = SCRate
                If ServiceChargeSetup.UpdateRateMonthly Then
                    ServiceChargeSetup.ApproximateRate = SCRate
                End If
                ' Saves the month's rate and any ApproximateRate change together.
                SaveChanges(Commit)
            End If
        End Sub

    End Class

End Namespace
