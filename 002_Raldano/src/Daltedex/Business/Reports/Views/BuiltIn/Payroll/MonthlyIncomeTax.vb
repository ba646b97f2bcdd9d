Namespace Daltedex.Business.Reports.Views.BuiltIn.Payroll

    ''' <summary>
    ''' Represents the monthly income tax of an employee used in payroll reports.
    ''' </summary>
    Public Class MonthlyIncomeTax
        Inherits HR.Employee

        Public Property BasicSalary As Decimal

        Public Property IncomeTax As Decimal
    End Class

End Namespace
