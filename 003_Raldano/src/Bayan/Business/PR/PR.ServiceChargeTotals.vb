' Totals service charge for one payroll month over the payroll calculation employees of its
' cluster, property and pay month. There are three totals: casual sheet amounts, fixed service
' charge amounts, and service charge points. The fixed and points totals split the same employees
' on the FixedSCAmount flag, and both skip employees whose monthly payroll employee type has
' payment duration code "H". Each of those two loops over its employees, passes each one to a
' per-employee method and adds up the returned figures. Each method looks up the master currency
' exchange rate for the pay month once per call.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Persistence.Linq
Imports Raldano.Core
Imports System.Linq.Expressions

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Private"


        ''' <summary>
        ''' Sums the casual sheet service charge amounts of this month's payroll calculation
        ''' employees, each converted through the master currency rate.
        ''' </summary>
        Private Function GetTotalCasualServiceChargeAmount(PayrollMonth As PayrollMonth, MasterCurrency As Currency) As Decimal
            Dim ToCurrencyExchangeRate As Double
            ' Read once and used as the divisor for every sheet row below. It is a Double here,
            ' while the two other totals read it into a Decimal.
            ToCurrencyExchangeRate = GetST.GetExchangeRateByMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, MasterCurrency.CurrencyCode)
            ' Left as a query and not materialised, so the Contains below is composed into the
            ' casual sheet query instead of running against an in-memory list.
            Dim FromEmployeeNumbers As IQueryable(Of String) = From Employee In GetPayrollCalculationEmployees(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth) Select Employee.EmployeeNumber
            ' Rows with no SCAmount are dropped before conversion. Each amount is multiplied by
            ' its own monthly payroll exchange rate and divided by the master rate, so 100 at rate
            ' 2 with a master rate of 4 gives 50. GetValueOrDefault turns a null sum into 0 when
            ' no rows remain.
            Return (From X In GetST.GetMonthlyPayrollCasualSheet(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth).
                                                                                             Where(Function(Sheet) FromEmployeeNumbers.Contains(Sheet.EmployeeNumber) AndAlso
                                                                                                                   Sheet.SCAmount.HasValue).
                                                                                             Select(Function(Sheet) New With {.Sheet = Sheet,
                                                                                                                              .SCAmount = (Sheet.SCAmount * Sheet.MonthlyPayroll.ExchangeRate.Value) / ToCurrencyExchangeRate})
                    Select X.SCAmount).Sum().GetValueOrDefault
        End Function

        ''' <summary>
        ''' Adds up the actual service charge amount of every employee flagged with a fixed service
        ''' charge amount. The per-employee figure comes from
        ''' GetEmployeeActualFixedServiceChargeAmount.
        ''' </summary>
        Private Function GetTotalActualFixedServiceChargeAmount(PayrollMonth As PayrollMonth,
                                                         MonthDaysModeCode As String,
                                                         AccruedVacationsOnOffDaysPaid As Boolean,
                                                         PayrollCalculationMode As Constants.PayrollCalculationModes,
                                                         MasterCurrency As Currency,
                                                         ServiceChargeSetup As ServiceChargeSetup,
                                                         ServiceChargeAllowance As Allowance) As Decimal

            Dim EmployeeActualServiceChargeAmount As Decimal
            Dim HiredInClosedMonth As Boolean
            Dim AprovedRestructuringVacationsPayrollMonths As List(Of PayrollMonth)
            Dim TotalActualServiceChargeAmount As Decimal

            Dim ToCurrencyExchangeRate As Decimal
            Dim Employees As IEnumerable(Of Employee)
            Dim PreviousPayrollMonth As PayrollMonth

            TotalActualServiceChargeAmount = 0
            PreviousPayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.FirstDate)

            ' ToList loads the employees first, so the pairing with each employee's monthly
            ' payroll runs in memory. SingleOrDefault throws if an employee has two monthly
            ' payrolls for this pay month. The query is deferred and runs only once, when the loop
            ' below enumerates it.
            Employees = (From X In GetPayrollCalculationEmployees(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth).ToList.Select(Function(Employee) New With {.Employee = Employee, .MonthlyPayroll = Employee.MonthlyPayrolls.SingleOrDefault(Function(MonthlyPayroll) MonthlyPayroll.PayrollMonth.PayMonth = PayrollMonth.PayMonth)})
                         Where X.Employee.FixedSCAmount AndAlso
                               X.MonthlyPayroll.EmployeeType.PaymentDurationCode <> "H" AndAlso
                               SuspnededEmployee = False
                         Select X.Employee)
            ' Created once, outside the loop. It is replaced only for employees hired in a closed
            ' month, so an employee who was not hired in a closed month receives whatever list was
            ' last assigned, together with HiredInClosedMonth set to False.
            AprovedRestructuringVacationsPayrollMonths = New List(Of PayrollMonth)
            ' Read once and handed to every per-employee call, so all employees share the same
            ' master currency rate.
            ToCurrencyExchangeRate = GetST.GetExchangeRateByMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, MasterCurrency.CurrencyCode)
            For Each Employee As Employee In Employees
                ' Reset before each employee, because the variable is handed to the per-employee
                ' call as its last argument.
                EmployeeActualServiceChargeAmount = 0
                ' The result is passed on to the per-employee calculation, and it decides whether
                ' the retroactive payroll months are fetched.
                HiredInClosedMonth = GetHR.EmployeeHiredInClosedMonth(Employee, PayrollMonth)
                If HiredInClosedMonth Then
                    AprovedRestructuringVacationsPayrollMonths = GetHR.GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(Employee)
                End If
                ' The exchange rate and master currency code are passed through unchanged. Only
                ' the returned value is added to the total.
                TotalActualServiceChargeAmount = TotalActualServiceChargeAmount + GetEmployeeActualFixedServiceChargeAmount(Employee,
                                                                                                                                    PayrollMonth,
                                                                                                                                    HiredInClosedMonth,
                                                                                                                                    AprovedRestructuringVacationsPayrollMonths,
                                                                                                                                    MonthDaysModeCode,
                                                                                                                                    AccruedVacationsOnOffDaysPaid,
                                                                                                                                    PayrollCalculationMode,
                                                                                                                                    MasterCurrency.CurrencyCode,
                                                                                                                                    ToCurrencyExchangeRate,
                                                                                                                                    ServiceChargeSetup,
                                                                                                                                    ServiceChargeAllowance,
                                                                                                                                    EmployeeActualServiceChargeAmount)
            Next
            ' Returns 0 when no employee passes the filter.
            GetTotalActualFixedServiceChargeAmount = TotalActualServiceChargeAmount
        End Function

        ''' <summary>
        ''' Adds up the actual service charge points of every employee who is not flagged with a
        ''' fixed service charge amount, the complement of the fixed-amount total. The per-employee
        ''' points come from GetEmployeeActualServiceChargePoints.
        ''' </summary>
        Private Function GetTotalActualServiceChargePoints(PayrollMonth As PayrollMonth,
                                                         MonthDaysModeCode As String,
                                                         AccruedVacationsOnOffDaysPaid As Boolean,
                                                         PayrollCalculationMode As Constants.PayrollCalculationModes,
                                                         MasterCurrency As Currency,
                                                         ServiceChargeSetup As ServiceChargeSetup,
                                                         ServiceChargeAllowance As Allowance) As Decimal

            Dim EmployeeActualServiceChargePoints As Decimal
            Dim HiredInClosedMonth As Boolean
            Dim AprovedRestructuringVacationsPayrollMonths As List(Of PayrollMonth)
            Dim TotalActualServiceChargePoints As Decimal

            Dim ToCurrencyExchangeRate As Decimal
            Dim Employees As List(Of Employee)
            Dim PreviousPayrollMonth As PayrollMonth
            Dim MonthlyPayrolls As IQueryable(Of MonthlyPayroll)

            TotalActualServiceChargePoints = 0
            PreviousPayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.FirstDate)
            ' Kept as a query so that the employee lookup below can be composed into the same
            ' provider query.
            MonthlyPayrolls = GetMonthlyPayrolls(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth)
            ' Unlike the fixed total, nothing is materialised before the Select, so the pairing,
            ' the filter and the FirstOrDefault lookup of the monthly payroll by employee number
            ' all stay in one query. ToList then runs that query once. FirstOrDefault takes the
            ' first match instead of throwing on duplicates.
            Employees = (From X In GetPayrollCalculationEmployees(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth).Select(Function(Employee) New With {.Employee = Employee, .MonthlyPayroll = MonthlyPayrolls.Where(Function(X) X.EmployeeNumber = Employee.EmployeeNumber).FirstOrDefault})
                         Where Not X.Employee.FixedSCAmount AndAlso
                               X.MonthlyPayroll.EmployeeType.PaymentDurationCode <> "H" AndAlso
                               SuspnededEmployee = False
                         Select X.Employee).ToList
            ' As in the fixed total, this list carries over between iterations and is replaced
            ' only when an employee was hired in a closed month.
            AprovedRestructuringVacationsPayrollMonths = New List(Of PayrollMonth)
            ' Fetched once for the whole loop, so every employee's points are computed against the
            ' same master currency rate.
            ToCurrencyExchangeRate = GetST.GetExchangeRateByMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth, MasterCurrency.CurrencyCode)

            For Each Employee As Employee In Employees
                ' Reset before each employee, because the variable is handed to the per-employee
                ' call as its last argument.
                EmployeeActualServiceChargePoints = 0
                HiredInClosedMonth = GetHR.EmployeeHiredInClosedMonth(Employee, PayrollMonth)
                If HiredInClosedMonth Then
                    AprovedRestructuringVacationsPayrollMonths = GetHR.GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(Employee)
                End If
                ' Points are summed as Decimal values, and the total is built only from the
                ' returned values.
                TotalActualServiceChargePoints = TotalActualServiceChargePoints + GetEmployeeActualServiceChargePoints(Employee,
                                                                                                                      PayrollMonth,
                                                                                                                      HiredInClosedMonth,
                                                                                                                      AprovedRestructuringVacationsPayrollMonths,
                                                                                                                      MonthDaysModeCode,
                                                                                                                      AccruedVacationsOnOffDaysPaid,
                                                                                                                      PayrollCalculationMode,
                                                                                                                      MasterCurrency.CurrencyCode,
                                                                                                                      ToCurrencyExchangeRate,
                                                                                                                      ServiceChargeSetup,
                                                                                                                      ServiceChargeAllowance,
                                                                                                                      EmployeeActualServiceChargePoints)
            Next
            ' Returns 0 when no employee passes the filter.
            GetTotalActualServiceChargePoints = TotalActualServiceChargePoints
        End Function

#End Region
    End Class

End Namespace
