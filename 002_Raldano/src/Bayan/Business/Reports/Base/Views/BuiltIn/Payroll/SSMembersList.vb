' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Payroll/SSMembersList.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll
''' <summary>
''' Standalone row naming an employee, a PayMonth and a deduction code, with the employer's social
''' security number, display settings, and salary bases and share amounts as Decimal; PayMonth is a
''' String, so ordering by it is textual.
''' </summary>
Public Class SSMembersList
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property PayMonth As String
    Public Property DeductionCode As String
    Public Property DeductionName As String
    Public Property DeductionNameAlternate As String
    Public Property SSEmployerNumber As String
    Public Property AlternateLanguageCode As String
    Public Property LocalCurrencyFormat As String
    Public Property RecordStatus As String
    Public Property SSSalary As Decimal
    Public Property GrossSalary As Decimal
    ''' <summary>
    ''' The share, total and calculated amounts are separate Decimal properties; none is derived
    ''' from the others in this class.
    ''' </summary>
    Public Property EmployerShareAmount As Decimal
    Public Property EmployeeShareAmount As Decimal
    Public Property BothShares As Decimal
    Public Property TotalAmount As Decimal
    Public Property CalculatedAmount As Decimal

End Class
End Namespace
