' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/Views/EmployeeProfileEducationView.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports.CustomReport.Views
''' <summary>
''' Adds the degree name in a second language to the base view.
''' </summary>
Public Class EmployeeProfileEducationView
    Inherits Reports.ReportViews.EmployeeProfileEducationView
    
    'Education
    Public Property DegreeNameAlternate As String
    
End Class
End Namespace
