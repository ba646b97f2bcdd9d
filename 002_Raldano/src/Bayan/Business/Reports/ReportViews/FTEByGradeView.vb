' Report row that adds a grade name and a decimal amount to the EmployeeView fields.
Imports Raldano.Bayan.Business.Reports.Base
Imports Raldano.Bayan.Business.Reports.ReportViews
Namespace Bayan.Business.Reports.ReportViews
Public Class FTEByGradeView
    Inherits EmployeeView
    Public Property GradeName As String

    Public Property Amount As Decimal
End Class
End Namespace
