' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/Views/EmployeePreviousJobsView.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports.CustomReport.Views
''' <summary>
''' Adds no members, so it carries only the base view's fields.
''' </summary>
Public Class EmployeePreviousJobsView
    Inherits Reports.ReportViews.EmployeePreviousJobsView

End Class
End Namespace
