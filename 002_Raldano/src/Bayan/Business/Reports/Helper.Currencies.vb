' Builds lookup data for reports from the payroll, property and currency tables: whether pay
' months are posted, which currency is master or local for a property, display formats for
' currencies, and exchange rates per employee currency and pay month. Each function creates its
' own persistence objects on the supplied context and runs one independent query, so they can be
' called in any order. Every currency view uses one number format: a grouping pattern followed by
' one zero per currency decimal.
Imports Raldano.Bayan.Business.Common
Imports Raldano.Bayan.Business.Common.Extensions
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Domain.Generator
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.Reports
Partial Public Module Helper

    ''' <summary>
    ''' True only when every pay month whose first date falls in the half-open range FromDate to
    ''' ToDate is posted. FromDate 1 Jan and ToDate 1 Feb covers only the month starting 1 Jan. All
    ''' over no rows yields True, so a range with no pay months reports as posted.
    ''' </summary>
    Public Function IsPayMonthPosted(ByRef DataContext As BayanEntities, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FromDate As DateTime, ByVal ToDate As DateTime)
        Dim query = (From PM As PayrollMonth In (New PayrollMonthPrst(DataContext)).GetAll
                     Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And PM.FirstDate >= FromDate And PM.FirstDate < ToDate
                     Select PM.Posted).All(Function(x) x)

        Return query

    End Function

    ''' <summary>
    ''' SingleOrDefault gives the default of Posted when no row matches, and throws
    ''' InvalidOperationException when the cluster, property and pay month match more than one row.
    ''' </summary>
    Public Function IsPayMonthPosted(ByRef DataContext As BayanEntities, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String)

        Dim query = (From PM As PayrollMonth In (New PayrollMonthPrst(DataContext)).GetAll
                   Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And PM.PayMonth = PayMonth
                   Select PM.Posted).SingleOrDefault

        Return query

    End Function

    Public Function GetMasterCurrency(ByRef DataContext As BayanEntities, ByVal ClusterCode As String, ByVal PropertyCode As String) As CurrencyView
        Dim FormatString As String = "#,##0."

        ' Joins the property's payroll setup to the currency with the same cluster and code.
        ' Anonymous-type keys compare both fields, so a code from another cluster does not match.
        ' With two decimals the format becomes "#,##0.00". The result is Nothing when no setup or
        ' currency matches.
        Dim query As CurrencyView = (From PS As PayrollSetup In (New PayrollSetupPrst(DataContext)).GetAll.AsEnumerable
                                   Where PS.ClusterCode = ClusterCode And PS.PropertyCode = PropertyCode
                                   Join C As Currency In (New CurrencyPrst(DataContext)).GetAll.AsEnumerable On New With {Key PS.ClusterCode, Key .Code = PS.MasterCurrencyCode} Equals New With {Key C.ClusterCode, Key .Code = C.CurrencyCode}
                                   Select New CurrencyView With {.Code = PS.MasterCurrencyCode,
                                                                   .Name = PS.MasterCurrencyCode,
                                                                   .Decimals = C.CurrencyDecimals,
                                                                   .NumberFormat = FormatString & New String("0", C.CurrencyDecimals.SafeValue),
                                                                   .IsMaster = True}).SingleOrDefault()
        Return query

    End Function

    Public Function GetLocalCurrency(ByRef DataContext As BayanEntities, ByVal ClusterCode As String, ByVal PropertyCode As String) As CurrencyView
        Dim FormatString As String = "#,##0."

        ' Follows the property to its country, then to the country's local currency, keying each
        ' join on cluster plus code. A missing country or currency row leaves the result Nothing.
        ' Name is the code itself.
        Dim query As CurrencyView = (From PO As [Property] In (New PropertyPrst(DataContext)).GetAll.AsEnumerable
                                   Where PO.ClusterCode = ClusterCode And PO.PropertyCode = PropertyCode
                                   Join CO As Country In DataContext.Set(Of Country)().AsEnumerable On New With {Key PO.ClusterCode, Key .Code = PO.CountryCode} Equals New With {Key CO.ClusterCode, Key .Code = CO.CountryCode}
                                   Join C As Currency In (New CurrencyPrst(DataContext)).GetAll.AsEnumerable On New With {Key CO.ClusterCode, Key .Code = CO.LocalCurrencyCode} Equals New With {Key C.ClusterCode, Key .Code = C.CurrencyCode}
                                   Select New CurrencyView With {.Code = CO.LocalCurrencyCode,
                                                                   .Name = CO.LocalCurrencyCode,
                                                                   .Decimals = C.CurrencyDecimals,
                                                                   .NumberFormat = FormatString & New String("0", C.CurrencyDecimals.SafeValue),
                                                                   .IsLocal = True}).SingleOrDefault()
        Return query

    End Function

    Public Function GetCurrencyView(ByRef DataContext As BayanEntities, ByVal DisplayAlternateNames As Boolean) As List(Of CurrencyView)
        Dim FormatString As String = "#,##0."

        ' Covers every currency row, with no cluster filter. Name is the alternate name only when
        ' DisplayAlternateNames is set; otherwise it is the code.
        Dim query As List(Of CurrencyView) = (From C As Currency In (New CurrencyPrst(DataContext)).GetAll.AsEnumerable()
                                              Select New CurrencyView With {.Code = C.CurrencyCode,
                                                                           .Name = If(DisplayAlternateNames = True, C.CurrencyNameAlternate.SafeValue, C.CurrencyCode),
                                                                           .Decimals = C.CurrencyDecimals,
                                                                           .NumberFormat = FormatString & New String("0", C.CurrencyDecimals.SafeValue)}).ToList

        Return query

    End Function

    Public Function GetDicCurrencyView(ByRef DataContext As BayanEntities, ByVal DisplayAlternateNames As Boolean) As Dictionary(Of String, CurrencyView)
        Dim FormatString As String = "#,##0."

        ' Keyed by currency code across all rows. ToDictionary throws ArgumentException if two
        ' rows share a code, for example the same code in two clusters.
        Dim query As Dictionary(Of String, CurrencyView) = (From C As Currency In (New CurrencyPrst(DataContext)).GetAll.AsEnumerable()
                                              Select New CurrencyView With {.Code = C.CurrencyCode,
                                                                           .Name = If(DisplayAlternateNames = True, C.CurrencyNameAlternate.SafeValue, C.CurrencyCode),
                                                                           .Decimals = C.CurrencyDecimals,
                                                                           .NumberFormat = FormatString & New String("0", C.CurrencyDecimals.SafeValue)}).ToDictionary(Function(C) C.Code)

        Return query

    End Function

    Public Function GetExchangeRates(ByVal DataContext As BayanEntities, ByVal PR As PR.PR, ByVal PayMonths As List(Of String), ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of ExchangeRateView)
        ' Distinct currencies that employees of the property are paid in.
        Dim query As List(Of String) = (From E As Employee In (New EmployeePrst(DataContext)).GetAll
                                        Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode
                                        Select E.CurrencyCode Distinct).ToList

        ' Pairs each currency with each pay month, currency first: two currencies and three months
        ' give six views. The view holds no pay month, so entries are told apart only by position.
        ' ExchangeRateOfPayMonth runs once per pair when ToList enumerates.
        Dim Rates As IEnumerable(Of ExchangeRateView) = From CC In query
                                                        From PM In PayMonths
                                                        Select New ExchangeRateView() With {.CurrencyCode = CC, .ExchangeRate = PR.Base.ExchangeRateOfPayMonth(DataContext, ClusterCode, PropertyCode, PM, CC)}

        Return Rates.ToList
    End Function


End Module
End Namespace
