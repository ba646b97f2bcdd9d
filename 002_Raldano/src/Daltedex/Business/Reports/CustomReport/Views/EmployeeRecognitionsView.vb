' Extends the recognitions view of the same name in ReportViews with one Alternate text column for
' the recognition reason.
Imports Raldano.Daltedex.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class EmployeeRecognitionsView
    Inherits Reports.ReportViews.EmployeeRecognitionsView

    Public Property RecognitionReasonNameAlternate As String
End Class
End Namespace
