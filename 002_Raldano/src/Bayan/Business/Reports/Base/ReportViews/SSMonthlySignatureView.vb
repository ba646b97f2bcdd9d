' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/SSMonthlySignatureView.vb (the sibling line's report base), in the Bayan types.
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Bayan.Business.Reports.ReportViews
    Public Class SSMonthlySignatureView
        Inherits EmployeeBaseView


        Public Property EmployeeName As String
        Public Property SSNumber As String
        ''' <summary>
        ''' Date is not nullable, so an unset start date reads as Date.MinValue.
        ''' </summary>
        Public Property StartDate As Date
        Public Property MaritalStatusName As String
        Public Property SSCompanyName As String
        Public Property PayMonth As String
        Public Property ChildCount As Integer

    End Class
End Namespace
