' Extends the education view of the same name in ReportViews with one Alternate text column for
' the degree name.
Imports Raldano.Daltedex.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class EmployeeProfileEducationView
    Inherits Reports.ReportViews.EmployeeProfileEducationView
    
    'Education
    Public Property DegreeNameAlternate As String
    
End Class
End Namespace
