Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Persistence.DBContext

' IPR members on payroll months, exchange rates and monthly payrolls that the project's code
' calls; they follow the Bayan PR's operations of the same names, in Daltedex's types.
Namespace Daltedex.Business.PR
    Partial Public Class PR

        Public Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth Implements IPR.GetPayrollMonth
            Return (From PM In New PayrollMonthPrst(DataContext).GetAll()
                    Where PM.ClusterCode = ClusterCode AndAlso PM.PropertyCode = PropertyCode AndAlso PM.PayMonth = PayMonth).SingleOrDefault()
        End Function

        ''' <summary>
        ''' The earliest payroll month of the property that is not posted yet.
        ''' </summary>
        Public Function GetCurrentPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth Implements IPR.GetCurrentPayrollMonth
            Return (From P In New PayrollMonthPrst(DataContext).GetAll
                    Where P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso Not P.Posted
                    Order By P.FirstDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' The payroll month holding the date, as the settings service builds it; the cut-off day,
        ''' auto-adjust flag and month days mode are those of the property's setup there.
        ''' </summary>
        Public Function GetFakePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal VacationCutOffDay As Integer, ByVal AutoAdjustMonthVacationDays As Boolean, ByVal MonthDaysModeCode As String) As PayrollMonth Implements IPR.GetFakePayrollMonth
            Return GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, StartDate)
        End Function

        Public Function GetPayrollMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludePostedMonths As Boolean) As IQueryable(Of PayrollMonth) Implements IPR.GetPayrollMonths
            Return From PM In New PayrollMonthPrst(DataContext).GetAll
                   Where PM.ClusterCode = ClusterCode AndAlso PM.PropertyCode = PropertyCode AndAlso (IncludePostedMonths OrElse Not PM.Posted)
        End Function

        ''' <summary>
        ''' A month is closed once posted; a month that does not exist is not closed.
        ''' </summary>
        Public Function PayrollMonthIsClosed(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean Implements IPR.PayrollMonthIsClosed
            Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            If PayrollMonth Is Nothing Then Return False
            Return PayrollMonth.Posted
        End Function

        Public Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double Implements IPR.GetExchangeRateByMonth
            Return GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, CurrencyCode)
        End Function

        ''' <summary>
        ''' The rate that turns an amount in CurrencyCode into MasterCurrencyCode for the month: the
        ''' month's stored rate of the currency over that of the master currency (a currency without a
        ''' stored rate counts 1).
        ''' </summary>
        Public Function GetExchangeRate(ByVal CurrencyCode As String, ByVal MasterCurrencyCode As String, ByVal PayMonth As String) As Double
            If CurrencyCode = MasterCurrencyCode Then Return 1
            Dim Rates = DataContext.Set(Of MonthlyExchangeRate)().Where(Function(R) R.PayMonth = PayMonth)
            Dim Rate As Double = If(Rates.Where(Function(R) R.CurrencyCode = CurrencyCode).Select(Function(R) CType(R.ExchangeRate, Double?)).FirstOrDefault(), 1.0)
            Dim MasterRate As Double = If(Rates.Where(Function(R) R.CurrencyCode = MasterCurrencyCode).Select(Function(R) CType(R.ExchangeRate, Double?)).FirstOrDefault(), 1.0)
            Return Rate / MasterRate
        End Function

        ''' <summary>
        ''' The employee's monthly payroll row for the month, or Nothing when there is none.
        ''' </summary>
        Public Function GetEmployeeMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayroll Implements IPR.GetEmployeeMonthlyPayroll
            Return New MonthlyPayrollPrst(DataContext).GetAll.Where(Function(MP) MP.ClusterCode = ClusterCode AndAlso MP.PropertyCode = PropertyCode AndAlso
                                                                       MP.PayMonth = PayMonth AndAlso MP.EmployeeNumber = EmployeeNumber).SingleOrDefault()
        End Function

    End Class
End Namespace
