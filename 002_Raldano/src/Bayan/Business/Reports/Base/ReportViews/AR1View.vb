' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/AR1View.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' Holds one employee's yearly pay and income tax figures for the AR1 report, along with the
''' property's identifying and contact details and the local currency decimals and format used to
''' print amounts. It has only auto-implemented properties and no logic. Amounts are Decimal and the
''' month count is an Integer, while the year, codes and numbers are stored as strings.
''' </summary>
Public Class AR1View


    Public Property Year As String
    Public Property LocalCurrencyDecimals As Integer
    Public Property LocalCurrencyFormat As String

    'tblProperty
    Public Property SocialSecurityPropertyName As String
    Public Property PropertyName As String
    Public Property PropertyIncomeTaxNumber As String
    Public Property PropertyAddress As String
    Public Property PropertyPOBox As String
    Public Property PropertyPhone As String

    'IDC
    Public Property EmployeeNumber As String
    Public Property EmployeeName As String
    Public Property EmployeeIncomeTaxNumber As String
    Public Property EmployeePassportOrNationalNumber As String

    Public Property EmployeeTotalBasicSalary As Decimal
    Public Property EmployeeTotalBenifitAndAllowances As Decimal
    Public Property EmployeeTotalAllowances As Decimal
    Public Property EmployeeBounsAllowance As Decimal
    Public Property EmployeeTransportationAllowance As Decimal
    Public Property EmployeeGrossSalary As Decimal
    Public Property EmployeeTotalIncomeTax As Decimal
    Public Property EmployeeTotalMonth As Integer
    Public Property EmployeeNationalityName As String
    Public Property EmployeeMaritalStatusCode As String

End Class
End Namespace
