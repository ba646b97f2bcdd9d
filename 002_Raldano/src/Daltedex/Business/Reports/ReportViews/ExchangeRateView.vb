Namespace Daltedex.Business.Reports.ReportViews


''' <summary>
''' One rate per cluster, property, currency and month; Double, unlike Decimal amounts.
''' </summary>
Public Class ExchangeRateView

#Region "Properties"

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property CurrencyCode As String

    Public Property PayMonth As String

    Public Property MExchangeRate As Double

    Public Property MasterCurrencyCode As String

    ' GetConvertedExchangeRates fills the rate under this name; the reports read it as MExchangeRate.
    Public Property ExchangeRate As Double
        Get
            Return MExchangeRate
        End Get
        Set(value As Double)
            MExchangeRate = value
        End Set
    End Property

#End Region

End Class


End Namespace
