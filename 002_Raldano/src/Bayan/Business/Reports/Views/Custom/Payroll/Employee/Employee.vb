' Payroll report employee row: the built-in HR employee plus PayMonth, NationalNumber and SSNumber
' text.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Employee
    Public Class Employee
        Inherits BuiltIn.HR.Employee

        Public Property PayMonth As String
        Public Property NationalNumber As String
        Public Property SSNumber As String

    End Class
End Namespace
