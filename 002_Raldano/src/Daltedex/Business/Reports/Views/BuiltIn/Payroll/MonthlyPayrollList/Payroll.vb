' Row of the built-in monthly payroll list. It is an HR.Employee extended with one payroll line:
' its record type, detail code and names, amount and pay month.
Namespace Daltedex.Business.Reports.Views.BuiltIn.Payroll.MonthlyPayrollList

    Public Class Payroll
        Inherits HR.Employee

        Public Property RecordTypeCode As Decimal

        Public Property RecordTypeName As String

        Public Property RecordTypeNameAlternate As String

        Public Property DetailCode As String

        Public Property DetailName As String

        Public Property DetailNameAlternate As String

        Public Property Amount As Decimal

        Public Property PayMonth As String
    End Class

End Namespace
