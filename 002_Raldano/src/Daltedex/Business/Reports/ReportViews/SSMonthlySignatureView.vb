' Describes one row of a monthly signature report as plain properties added to EmployeeBaseView,
' with no behaviour.
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Daltedex.Business.Reports.ReportViews
    Public Class SSMonthlySignatureView
        Inherits EmployeeBaseView


        Public Property EmployeeName As String
        Public Property SSNumber As String
        Public Property StartDate As Date
        Public Property MaritalStatusName As String
        Public Property SSCompanyName As String
        ''' <summary>
        ''' This is text rather than a date, so its format is whatever the filling code writes.
        ''' </summary>
        Public Property PayMonth As String
        Public Property ChildCount As Integer

    End Class
End Namespace
