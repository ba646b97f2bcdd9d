' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/CurrencyView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews


''' <summary>
''' Describes one currency; CurrencyDecimals reads 0 when never set.
''' </summary>
Public Class CurrencyView

#Region "Properties"

    Public Property CurrencyCode As String

    Public Property CurrencyName As String

    Public Property CurrencyDecimals As Integer

    Public Property CurrencyFormat As String

#End Region

End Class


End Namespace
