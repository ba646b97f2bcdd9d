Imports Raldano.Daltedex.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.CustomReport.Views
''' <summary>
''' Extends the dependant view of the same name in ReportViews with one Alternate text column for
''' the dependant's name.
''' </summary>
Public Class EmployeeDependantView
    Inherits Reports.ReportViews.EmployeeDependantView

    Public Property DependantNameAlternate As String
End Class
End Namespace
