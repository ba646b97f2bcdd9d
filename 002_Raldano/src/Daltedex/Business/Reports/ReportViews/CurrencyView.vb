' Carries one currency's code, name, decimal count and format string as plain report data.
Namespace Daltedex.Business.Reports.ReportViews


Public Class CurrencyView

#Region "Properties"

    Public Property CurrencyCode As String

    Public Property CurrencyName As String

    Public Property CurrencyDecimals As Integer

    Public Property CurrencyFormat As String

#End Region

End Class


End Namespace
