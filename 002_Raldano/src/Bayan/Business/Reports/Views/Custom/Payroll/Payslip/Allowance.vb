' Payslip allowance line keyed by cluster, property, employee number and pay month. It carries the
' allowance code, names and amounts, and holds values only, with no logic or base class.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip
    Public Class Allowance

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String

        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        Public Property AllowanceAmount As Decimal

        Public Property CalculatedAmount As Decimal
        Public Property TotalAmount As Decimal

        ''' <summary>
        ''' Day counts are Decimal, so fractional days can be held.
        ''' </summary>
        Public Property AllowanceDays As Decimal
        Public Property CalculatedAllowanceDays As Decimal
        Public Property OriginalAmount As Decimal


    End Class
End Namespace
