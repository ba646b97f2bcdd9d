Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll

    ''' <summary>
    ''' Represents the employee profile used in payroll reports.
    ''' </summary>
    Public Class Employee
        Inherits Business.Reports.Views.BuiltIn.HR.Employee

        ''' <summary>
        ''' Gets or sets the month.
        ''' </summary>
        Public Property PayMonth As String
        ''' <summary>The pay month under the name the payroll list reads it by.</summary>
        Public ReadOnly Property MonthCode As String
            Get
                Return PayMonth
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the national number.
        ''' </summary>
        Public Property NationalNumber As String

        ''' <summary>
        ''' Gets or sets the social security number.
        ''' </summary>
        Public Property SSNumber As String
    End Class

    ''' <summary>
    ''' Represents the monthly income tax of an employee used in payroll reports.
    ''' </summary>
    Public Class MonthlyIncomeTax
        Inherits Payroll.Employee

        ''' <summary>
        ''' Decimal, like every amount in these views, so money carries no binary floating-point
        ''' rounding. An unset value reads as zero.
        ''' </summary>
        Public Property BasicSalary As Decimal

        ''' <summary>
        ''' Pay month, national number and social security number are inherited from
        ''' Payroll.Employee.
        ''' </summary>
        Public Property IncomeTax As Decimal
    End Class

End Namespace
