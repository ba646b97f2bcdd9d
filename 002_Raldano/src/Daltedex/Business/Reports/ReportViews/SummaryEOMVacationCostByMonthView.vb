' Report row holding a vacation-type amount for one year and month.
Namespace Daltedex.Business.Reports.ReportViews
Public Class SummaryEOMVacationCostByMonthView
    Inherits EmployeeView

#Region "Properties"
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property [Year] As String
    ''' <summary>
    ''' Text, so an ordinal sort puts "10" before "2".
    ''' </summary>
    Public Property MonthNumber As String
    Public Property MonthName As String
    Public Property Amount As Decimal
#End Region

End Class
End Namespace
