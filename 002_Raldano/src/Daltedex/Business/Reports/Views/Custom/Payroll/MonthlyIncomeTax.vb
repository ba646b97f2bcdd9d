' Daltedex copy of the Bayan report file Bayan/Business/Reports/Views/Custom/Payroll/MonthlyIncomeTax.vb (the sibling line's report),
' in the Daltedex types; the pay month and identity numbers of the Bayan payroll employee row (Views/Custom/Payroll/Employee) are
' held here, since the Daltedex views already name a class Employee in this namespace.
Namespace Daltedex.Business.Reports.Views.Custom.Payroll
    ''' <summary>
    ''' Income tax row for an employee and pay month, shown alongside the basic salary.
    ''' </summary>
    Public Class MonthlyIncomeTax
        Inherits BuiltIn.HR.Employee

        Public Property PayMonth As String
        Public Property NationalNumber As String
        Public Property SSNumber As String
        Public Property BasicSalary As Decimal
        Public Property IncomeTax As Decimal
    End Class
End Namespace
