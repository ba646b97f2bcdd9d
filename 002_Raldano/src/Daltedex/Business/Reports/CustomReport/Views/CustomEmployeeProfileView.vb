' Derives from the shared employee profile view without adding any members.
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class CustomEmployeeProfileView
    Inherits Reports.ReportViews.EmployeeProfileView

End Class
End Namespace
