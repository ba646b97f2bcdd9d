' Extends the career-movement view of the same name in ReportViews with three Alternate text
' columns. The base is namespace-qualified because the bare name would bind to this class.
Imports Raldano.Daltedex.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class EmployeeCareerMovementsView
    Inherits Reports.ReportViews.EmployeeCareerMovementsView

    Public Property TypeNameAlternate As String
    Public Property PreviousStateNameAlternate As String
    Public Property NewStateNameAlternate As String
End Class
End Namespace
