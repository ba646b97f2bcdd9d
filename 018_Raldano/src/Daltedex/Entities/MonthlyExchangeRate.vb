' Holds the exchange rate of one currency for one pay month under a cluster and property.
Namespace Daltedex.Entities
Public Class MonthlyExchangeRate

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property CurrencyCode As String
    ''' <summary>
    ''' A Double, so rates are stored in binary floating point, unlike the Decimal amounts in other
    ''' entities here.
    ''' </summary>
    Public Property ExchangeRate As Double

    Overridable Property PayrollMonth As PayrollMonth
    Overridable Property Currency As Currency
End Class
End Namespace
