' Report row adding two decimal values, each defaulting to 0, to EmployeeView's members.
Namespace Daltedex.Business.Reports.ReportViews
Public Class FTEByEmployeeTypeView
    Inherits EmployeeView

#Region "Properties"
    Public Property FTEValue As Decimal
    Public Property CTEValue As Decimal
#End Region

End Class
End Namespace
