' Plain data holder for one in-kind allowance line of a payslip, laid out like the deduction row
' plus one extra amount field.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip
    Public Class InkindAllowance

#Region " Properties "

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
        Public Property AllowanceDays As Decimal
        Public Property CalculatedAllowanceDays As Decimal
        ''' <summary>
        ''' This field is the one the deduction row lacks, and nothing here relates it to the other
        ''' amounts.
        ''' </summary>
        Public Property OriginalAmount As Decimal

#End Region

    End Class
End Namespace
