' Declares report-row properties for a vacation entry on top of EmployeeView; because the class is
' Partial, other declarations of it may add further members.
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports.ReportViews
Partial Public Class EmployeeVacationDetailsView
    Inherits EmployeeView

#Region "Properties"
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property EndDate As Nullable(Of Date)
    Public Property VacationDays As Nullable(Of Decimal)
    Public Property VacationDescription As String
    Public Property DocumentNumber As String
#End Region

End Class
End Namespace
