' PR operations that the Bayan reports (002) call on the PR service and that the Bayan PR class
' does not hold.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' PR helpers that work on a context given to them (the reports reach them as
        ''' PR.Base.ExchangeRateOfPayMonth).
        ''' </summary>
        Public ReadOnly Property Base As ContextHelpers
            Get
                Return New ContextHelpers()
            End Get
        End Property

        Public Class ContextHelpers

            ''' <summary>
            ''' The exchange rate of a currency in a pay month, as the settings give it: the month's
            ''' rate, else the property's rate of the currency, else 1.
            ''' </summary>
            Public Function ExchangeRateOfPayMonth(ByVal DataContext As BayanEntities, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Decimal
                Return CDec(New ST.ST(DataContext).GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, CurrencyCode))
            End Function

        End Class

        ''' <summary>
        ''' The accrued-vacation cost reconciliation of a month, one row per vacation row given, as
        ''' amounts: OpenBalance holds the revaluation of the open balance carried from the previous
        ''' month, Taken the release of the taken days (Added and Adjustment are zero). Only the
        ''' vacation types that the property's entitlements name take part; the others get zeros.
        ''' </summary>
        Public Function GetMonthlyPayrollVacationCostReconciliation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal PreviousMonthlyPayrollVacations As List(Of MonthlyPayrollVacation)) As List(Of MonthlyPayrollVacation)
            Dim MonthDaysMode As String = GetST().GetMainSetup(ClusterCode, PropertyCode).MonthDaysModeCode
            Dim Entitlements = GetEmployeesVacationEntitlement(ClusterCode, PropertyCode).ToList()
            Dim OpenBalances = GetMonthlyPayrollVacationCostReconciliation(MonthlyPayrollVacations, PreviousMonthlyPayrollVacations, Entitlements, MonthDaysMode)
            Dim Taken = GetMonthlyPayrollVacationTakenCostReconciliation(MonthlyPayrollVacations, Entitlements, MonthDaysMode)
            Return OpenBalances.Select(Function(Cost, Index) New MonthlyPayrollVacation With {.ClusterCode = Cost.ClusterCode, .PropertyCode = Cost.PropertyCode, .PayMonth = PayMonth,
                                                                                          .EmployeeNumber = Cost.EmployeeNumber, .VacationTypeCode = Cost.VacationTypeCode,
                                                                                          .OpenBalance = Cost.Cost, .Added = 0D, .Adjustment = 0D, .Taken = Taken(Index).Cost}).ToList()
        End Function

    End Class

End Namespace
