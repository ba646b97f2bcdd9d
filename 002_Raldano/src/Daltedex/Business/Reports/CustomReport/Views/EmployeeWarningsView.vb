' Extends the warnings view of the same name in ReportViews with two Alternate text columns, one
' for the warning type and one for the warning reason.
Imports Raldano.Daltedex.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class EmployeeWarningsView
    Inherits Reports.ReportViews.EmployeeWarningsView

    Public Property WarningTypeNameAlternate As String
    Public Property WarningReasonNameAlternate As String
End Class
End Namespace
