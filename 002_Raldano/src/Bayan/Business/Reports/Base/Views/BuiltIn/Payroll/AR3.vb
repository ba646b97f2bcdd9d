' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Payroll/AR3.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.General

Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll
''' <summary>
''' Per-employee annual row built on EmployeeBase that combines the property's identity and address,
''' the employee's tax, nationality, marital and dependant details, and yearly totals split into an
''' allowance section and a deduction section.
''' </summary>
Public Class AR3
    Inherits EmployeeBase

    ''' <summary>
    ''' The year is held twice, as an Int32 and as a String; nothing in the class keeps the two in
    ''' step, so whatever fills the row must set both.
    ''' </summary>
    Public Property YearAsInteger As Int32
    Public Property Year As String
    ''' <summary>
    ''' Local currency display settings are carried per row, as an Int32 digit count and a format
    ''' string.
    ''' </summary>
    Public Property LocalCurrencyDecimals As Int32
    Public Property LocalCurrencyFormat As String
    Public Property SocialSecurityPropertyName As String
    Public Property PropertyName As String
    Public Property PropertyNameAlternate As String
    Public Property PropertyIncomeTaxNumber As String
    Public Property PropertyAddress As String
    Public Property PropertyAddressAlternate As String
    Public Property PropertyPOBox As String
    Public Property PropertyPhone As String
    Public Property AlternateLanguageCode As String
    Public Property EmployeeIncomeTaxNumber As String
    Public Property EmployeePassportOrNationalNumber As String
    Public Property EmployeeNationalityName As String
    Public Property EmployeeNationalityNameAlternatee As String
    Public Property EmployeeMaritalStatusCode As String
    Public Property EmployeeMaritalStatusName As String
    Public Property EmployeeMaritalStatusNameAlternate As String
    ''' <summary>
    ''' EmployeeStartDate and EmployeeTerminationDate are non-nullable DateTime values, so an
    ''' employee without a termination date still holds one, DateTime.MinValue unless set.
    ''' </summary>
    Public Property EmployeeStartDate As DateTime
    Public Property EmployeeTerminationDate As DateTime
    Public Property EmployeeAddress As String
    Public Property EmployeeAddressAlternate As String
    ''' <summary>
    ''' Dependant counts are split into children, parents and other dependants as separate Int32
    ''' totals, each 0 when unset.
    ''' </summary>
    Public Property TotalChildren As Int32
    Public Property TotalParents As Int32
    Public Property TotalOtherDependats As Int32

    'Allowance section
    Public Property EmployeeTotalBasicSalary As Double
    ''' <summary>
    ''' Amounts in both sections are Double rather than Decimal, so sums of them follow binary
    ''' floating-point rounding; EmployeeTotalMonth is the one Int32 in the allowance section.
    ''' </summary>
    Public Property EmployeeTotalHouseRent As Double
    Public Property EmployeeHouseLoanInterest As Double
    Public Property EmployeeTotalMonth As Int32
    Public Property EmployeeTotalIncomeTax As Double
    Public Property EmployeeTotalKindAllowances As Double
    Public Property EmployeeTotalInKindAllowances As Double
    Public Property EmployeeBounsAllowance As Double
    Public Property EmployeeTaxOnTaxAllowance As Double
    Public Property EmployeeOverTimeAllowance As Double
    Public Property EmployeeServiceChargeAllowance As Double
    Public Property EmployeeMealAllowance As Double
    Public Property EmployeeReturnSocialSecurityAllowance As Double
    Public Property EmployeeTransportationAllowance As Double
    Public Property EmployeeReturnIncomeTaxAllowance As Double
    Public Property EmployeeBasicSalaryDifferanceAllowance As Double

    'Deduction section
    Public Property EmployeeTotalDeductions As Double
    ''' <summary>
    ''' Each deduction is set on its own; the class does not sum them into EmployeeTotalDeductions,
    ''' nor the allowances into any total.
    ''' </summary>
    Public Property EmployeeSocialSecurityDeduction As Double
    Public Property EmployeeAdvanceDeduction As Double
    Public Property EmployeeLoanDeductions As Double
    Public Property EmployeeBankLoanDeductions As Double
    Public Property EmployeeSalaryDifferanceDeduction As Double
    Public Property EmployeeMedicalInsuranceDeduction As Double

End Class

End Namespace
