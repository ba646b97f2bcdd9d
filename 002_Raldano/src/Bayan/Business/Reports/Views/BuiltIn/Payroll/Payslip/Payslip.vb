Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip

#Region "Allowances"
    ''' <summary>
    ''' Represents the payslip allowance details.
    ''' </summary>
    Public Class Allowance
        ''' <summary>
        ''' Every payslip class in this file starts with these same four fields, so keep their names
        ''' and types matching across all four.
        ''' </summary>
        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        ''' <summary>
        ''' Held as text, so the type does not check the month format.
        ''' </summary>
        Public Property PayMonth As String

        Public Property AllowanceCode As String

        Public Property AllowanceName As String

        Public Property AllowanceNameAlternate As String

        Public Property AllowanceAmount As Decimal

        ''' <summary>
        ''' Unset Decimal amounts read as zero rather than Nothing, so a missing value cannot be
        ''' told apart from a real zero amount.
        ''' </summary>
        Public Property CalculatedAmount As Decimal

        Public Property TotalAmount As Decimal

        ''' <summary>
        ''' Days are Decimal, so fractional days such as 0.5 are allowed.
        ''' </summary>
        Public Property AllowanceDays As Decimal

        Public Property CalculatedAllowanceDays As Decimal

        ''' <summary>
        ''' Deduction has no matching field, while InkindAllowance repeats this one.
        ''' </summary>
        Public Property OriginalAmount As Decimal
    End Class
#End Region

#Region "Deductions"

    ''' <summary>
    ''' Represents the payslip deduction details.
    ''' </summary>
    Partial Public Class Deduction
        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        Public Property PayMonth As String

        Public Property DeductionCode As String

        Public Property DeductionName As String

        Public Property DeductionNameAlternate As String

        Public Property DeductionAmount As Decimal

        Public Property CalculatedAmount As Decimal

        Public Property TotalAmount As Decimal

        Public Property DeductionDays As Decimal

        Public Property CalculatedDeductionDays As Decimal
    End Class
#End Region

#Region "Inkind Allowance"
    ''' <summary>
    ''' Represents the payslip inkind allowance details.
    ''' </summary>
    Public Class InkindAllowance

        ''' <summary>
        ''' This class has the same fields as Allowance but is a separate type, so a change to one
        ''' is not carried over to the other.
        ''' </summary>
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

        Public Property OriginalAmount As Decimal

    End Class
#End Region

#Region "Payslip paid vacations"
    ''' <summary>
    ''' Represents the payslip paid vacations.
    ''' </summary>
    Public Class PaidVacation

        ''' <summary>
        ''' Gets or sets the cluster code.
        ''' </summary>
        Public Property ClusterCode As String

        ''' <summary>
        ''' Gets or sets the property code.
        ''' </summary>
        Public Property PropertyCode As String

        ''' <summary>
        ''' Gets or sets the employee number.
        ''' </summary>
        Public Property EmployeeNumber As String

        ''' <summary>
        ''' Gets or sets the pay month.
        ''' </summary>
        Public Property PayMonth As String

        ''' <summary>
        ''' Gets or sets the vacation type code.
        ''' </summary>
        Public Property VacationTypeCode As String

        ''' <summary>
        ''' Gets or sets the vacation type name.
        ''' </summary>
        Public Property VacationTypeName As String

        ''' <summary>
        ''' Gets or sets the vacation type name alternative.
        ''' </summary>
        Public Property VacationTypeNameAlternate As String

        ''' <summary>
        ''' Gets or sets the vacation days.
        ''' </summary>
        Public Property VacationDays As Decimal

    End Class
#End Region

End Namespace
