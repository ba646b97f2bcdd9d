' Plain data holder for one deduction line of a payslip, with its code, names, amounts and day
' counts.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip
    Public Class Deduction

#Region " Properties "

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String
        Public Property DeductionCode As String
        Public Property DeductionName As String
        Public Property DeductionNameAlternate As String
        Public Property DeductionAmount As Decimal
        ''' <summary>
        ''' None of the three amounts is derived from another here, so whoever fills the object must
        ''' keep them consistent.
        ''' </summary>
        Public Property CalculatedAmount As Decimal
        Public Property TotalAmount As Decimal
        Public Property DeductionDays As Decimal
        Public Property CalculatedDeductionDays As Decimal

#End Region

    End Class
End Namespace
