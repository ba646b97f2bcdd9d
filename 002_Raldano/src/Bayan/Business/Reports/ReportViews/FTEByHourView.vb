' Report row that adds present days, approved hours, head count and a decimal value to the
' EmployeeView fields.
Imports Raldano.Bayan.Business.Reports.Base
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports.ReportViews
Public Class FTEByHourView
    Inherits EmployeeView
    Public Property PresentDays As Integer
    Public Property ApprovedHours As Integer
    Public Property FTEValue As Decimal

    Public Property HeadCount As Integer
End Class
End Namespace
