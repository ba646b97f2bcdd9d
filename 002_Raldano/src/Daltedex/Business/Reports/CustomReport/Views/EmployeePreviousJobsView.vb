' Reuses the previous-jobs view of the same name in ReportViews unchanged, adding no members of
' its own.
Imports Raldano.Daltedex.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class EmployeePreviousJobsView
    Inherits Reports.ReportViews.EmployeePreviousJobsView

End Class
End Namespace
