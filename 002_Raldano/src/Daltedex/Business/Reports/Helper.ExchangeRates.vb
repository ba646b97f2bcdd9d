' Builds exchange-rate rows for one cluster and property. It reads the distinct currency codes set
' up for that property, then asks the PR object for each currency's rate into the master currency.
' One overload takes a list of pay months and crosses currencies with months; the other takes a
' single pay month.
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Common
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Resources


Namespace Daltedex.Business.Reports
Partial Public Module Helper

#Region "Exchange Rates"
    ''' <summary>
    ''' Yields one row per currency per pay month, grouped by currency then month: 3 currencies and
    ''' 2 months give 6 rows. An empty PayMonths or no property currencies gives an empty list.
    ''' </summary>
    Public Function GetConvertedExchangeRates(ByVal PR As PR.PR, ByRef DataContext As DaltedexEntities, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal MasterCurrencyCode As String, ByVal PayMonths As List(Of String)) As List(Of ExchangeRateView)
        ' Distinct keeps each currency code once, so a code listed twice for the property still
        ' gives one row per month.
        Dim Currencies As List(Of String) = New PropertyCurrencyPrst(DataContext).GetAll().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).Select(Function(E) New With {.CurrencyCode = E.CurrencyCode}.CurrencyCode).Distinct().ToList()
        ' The query is deferred, so no GetExchangeRate call runs until ToList below.
        Dim ConvertedExchangeRates =
                From CurrencyCode As String In Currencies
                From PayMonth As String In PayMonths
                Select New ExchangeRateView With
                       {
                           .ClusterCode = ClusterCode,
                           .PropertyCode = PropertyCode,
                           .CurrencyCode = CurrencyCode,
                           .MasterCurrencyCode = MasterCurrencyCode,
                           .PayMonth = PayMonth,
                           .ExchangeRate = PR.GetExchangeRate(CurrencyCode, MasterCurrencyCode, PayMonth)
                       }
        ' Materialising here makes every GetExchangeRate call for each currency and month pair.
        GetConvertedExchangeRates = ConvertedExchangeRates.ToList()

    End Function
    ''' <summary>
    ''' Same as the list overload with one month: 4 property currencies give 4 rows.
    ''' </summary>
    Public Function GetConvertedExchangeRates(ByVal PR As PR.PR, ByRef DataContext As DaltedexEntities, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal MasterCurrencyCode As String, ByVal PayMonth As String) As List(Of ExchangeRateView)
        Dim Currencies As List(Of String) = New PropertyCurrencyPrst(DataContext).GetAll().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).Select(Function(E) New With {.CurrencyCode = E.CurrencyCode}.CurrencyCode).Distinct().ToList()
        Dim ConvertedExchangeRates =
                From CurrencyCode As String In Currencies
                Select New ExchangeRateView With
                       {
                           .ClusterCode = ClusterCode,
                           .PropertyCode = PropertyCode,
                           .CurrencyCode = CurrencyCode,
                           .MasterCurrencyCode = MasterCurrencyCode,
                           .PayMonth = PayMonth,
                           .ExchangeRate = PR.GetExchangeRate(CurrencyCode, MasterCurrencyCode, PayMonth)
                       }
        GetConvertedExchangeRates = ConvertedExchangeRates.ToList()

    End Function
#End Region
End Module
End Namespace
