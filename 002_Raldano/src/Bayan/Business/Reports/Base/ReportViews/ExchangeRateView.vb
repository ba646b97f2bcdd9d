' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/ExchangeRateView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews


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

    ' GetExchangeRates fills the rate under this name.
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
