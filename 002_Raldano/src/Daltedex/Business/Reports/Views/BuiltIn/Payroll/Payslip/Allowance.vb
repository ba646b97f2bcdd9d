Namespace Daltedex.Business.Reports.Views.BuiltIn.Payroll.Payslip

    ''' <summary>
    ''' Represents the payslip allowance details.
    ''' </summary>
    Public Class Allowance
        ''' <summary>
        ''' ClusterCode, PropertyCode, EmployeeNumber and PayMonth are the same four key columns
        ''' that the AnnualVacation payslip row carries.
        ''' </summary>
        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        Public Property PayMonth As String

        Public Property AllowanceCode As String

        Public Property AllowanceName As String

        Public Property AllowanceNameAlternate As String

        ''' <summary>
        ''' The amount and day fields are plain Decimal, not Decimal?, so an unset value reads as 0
        ''' and cannot be told apart from a real zero.
        ''' </summary>
        Public Property AllowanceAmount As Decimal

        Public Property CalculatedAmount As Decimal

        Public Property TotalAmount As Decimal

        Public Property AllowanceDays As Decimal

        Public Property CalculatedAllowanceDays As Decimal

        Public Property OriginalAmount As Decimal
    End Class

End Namespace
