' Empty class that declares no members of its own.
Namespace Bayan.Business.Reports.ReportViews
Public Class MonthlyPaidVacationsView

End Class
End Namespace
