' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/Views/EmployeeRecognitionsView.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports.CustomReport.Views
''' <summary>
''' Adds the recognition reason name in a second language.
''' </summary>
Public Class EmployeeRecognitionsView
    Inherits Reports.ReportViews.EmployeeRecognitionsView

    Public Property RecognitionReasonNameAlternate As String
End Class
End Namespace
