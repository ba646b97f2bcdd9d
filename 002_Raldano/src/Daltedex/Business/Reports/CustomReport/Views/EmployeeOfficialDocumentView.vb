' Extends the official-document view of the same name in ReportViews with a single Alternate text
' column for the document type.
Imports Raldano.Daltedex.Persistence.Model
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class EmployeeOfficialDocumentView
    Inherits Reports.ReportViews.EmployeeOfficialDocumentView

    Public Property DocumentTypeNameAlternate As String
End Class
End Namespace
