' Query overloads of PR in the forms their callers use and no other file holds.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The property's monthly tax calculation rows of one pay month, as a deferred query.
        ''' </summary>
        Private Function GetMonthlyPayrollTaxCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollTaxCalculation)
            Return GetMonthlyPayrollTaxCalculation(ClusterCode, PropertyCode).Where(Function(Entity) Entity.PayMonth = PayMonth)
        End Function

        ''' <summary>
        ''' A monthly payroll's exchange rate as a Decimal, 0 when it has none (as the neighbouring
        ''' income tax projections read it, ExchangeRate.GetValueOrDefault).
        ''' </summary>
        Private Shared Function getExchangeRate(ByVal ExchangeRate As Double?) As Decimal
            Return CDec(ExchangeRate.GetValueOrDefault)
        End Function

        ''' <summary>
        ''' The property's back office vouchers of one pay month (one per voucher type), as a deferred query.
        ''' </summary>
        Private Function GetBOVouchersByPayMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of BOVoucher)
            Return New Persistence.DBContext.BOVoucherPrst(Me.DataContext).GetAll.
                Where(Function(Voucher) Voucher.ClusterCode = ClusterCode AndAlso Voucher.PropertyCode = PropertyCode AndAlso Voucher.PayMonth = PayMonth)
        End Function

    End Class

End Namespace
