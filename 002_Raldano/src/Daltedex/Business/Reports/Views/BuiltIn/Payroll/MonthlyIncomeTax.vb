Namespace Daltedex.Business.Reports.Views.BuiltIn.Payroll

    ''' <summary>
    ''' Represents the monthly income tax of an employee used in payroll reports.
    ''' </summary>
    Public Class MonthlyIncomeTax
        Inherits HR.Employee

        Public Property PayMonth As String

        Public Property NationalNumber As String

        Public Property SSNumber As String

        Public Property BasicSalary As Decimal

        Public Property IncomeTax As Decimal
    End Class

End Namespace
