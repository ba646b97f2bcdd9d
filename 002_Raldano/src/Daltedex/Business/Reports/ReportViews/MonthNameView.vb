' Pairs a month number, held as text, with its name.
Namespace Daltedex.Business.Reports.ReportViews
Public Class MonthNameView

    Public Property MonthNumber As String
    Public Property MonthName As String


End Class
End Namespace
