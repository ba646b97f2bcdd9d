' One currency's exchange rate for a cluster, property and pay month, with the currency's code and
' both names.
Namespace Bayan.Entities.Extensions.Views.Payroll.Calculation.Month
Public Class CurrencyExchangaRate
  Public Property ClusterCode As String
  Public Property PropertyCode As String
  Public Property PayMonth As String
  Public Property CurrencyCode As String
  Public Property CurrencyName As String
  Public Property CurrencyNameAlternate As String
  Public Property ExchangeRate As Decimal
End Class
End Namespace
