' Holds one row of payroll statement data for an employee, adding to what EmployeeBase supplies.
' The row carries names, contact and employer details, dependant counts, yearly salary totals,
' allowances and deductions. Every member is an auto-implemented property with no logic, so values
' are exactly what the filling code assigns.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.General

Namespace Bayan.Business.Reports.Views.Custom.Payroll
    ''' <summary>
    ''' نموذج بيان رواتب 
    ''' </summary>
    Public Class AR3
        Inherits EmployeeBase

        ''' <summary>
        ''' The four name parts and their Alternate counterparts are separate strings, and nothing
        ''' here joins them or picks one by language.
        ''' </summary>
        Public Property EmployeeName1 As String
        Public Property EmployeeName2 As String
        Public Property EmployeeName3 As String
        Public Property EmployeeName4 As String
        Public Property EmployeeName1Alternate As String
        Public Property EmployeeName2Alternate As String
        Public Property EmployeeName3Alternate As String
        Public Property EmployeeName4Alternate As String
        Public Property EmployeeTypeCode As String
        Public Property EmployeeTypeName As String
        Public Property EmployeeTypeNameAlternate As String
        Public Property EmployeeStateCode As String
        Public Property EmployeeStateName As String
        Public Property EmployeeStateNameAlternate As String
        Public Property MaritalStateCode As String
        Public Property MaritalStateName As String
        Public Property MaritalStateNameAlternate As String
        Public Property GenderCode As String
        Public Property GenderName As String
        Public Property GenderNameAlternate As String

        Public Property City As String
        Public Property POBox As String
        Public Property PostalCode As String
        Public Property HomePhone As String

        ''' <summary>
        ''' StartDate is a plain Date, so it reads as Date.MinValue when never set, while
        ''' TerminationDate is nullable and stays Nothing for an employee with no termination.
        ''' </summary>
        Public Property StartDate As Date
        Public Property TerminationDate As Date?

        ''' <summary>
        ''' Year and YearAsInteger are independent; setting one does not update the other, so a
        ''' caller must assign both.
        ''' </summary>
        Public Property Year As String
        Public Property YearAsInteger As Integer

        ''' <summary>
        ''' The decimals count and format string are only stored here and are not applied to the
        ''' Double amounts below.
        ''' </summary>
        Public Property LocalCurrencyDecimals As Integer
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


        ''' <summary>
        ''' These marital status properties are separate from MaritalStateCode and its names above,
        ''' and nothing keeps the two sets equal.
        ''' </summary>
        Public Property EmployeeMaritalStatusCode As String
        Public Property EmployeeMaritalStatusName As String
        Public Property EmployeeMaritalStatusNameAlternate As String

        Public Property EmployeeStartDate As Date
        ''' <summary>
        ''' Unlike TerminationDate, this is a non-nullable Date, so it cannot express "not
        ''' terminated" except through a sentinel such as Date.MinValue.
        ''' </summary>
        Public Property EmployeeTerminationDate As Date
        Public Property EmployeeAddress As String
        Public Property EmployeeAddressAlternate As String

        Public Property TotalChildren As Integer
        Public Property TotalParents As Integer
        Public Property TotalOtherDependats As Integer
        Public Property Students As Integer
        ''' <summary>
        ''' Amounts are Doubles, so sums built from them can carry binary rounding error until
        ''' formatted.
        ''' </summary>
        Public Property EmployeeTotalBasicSalary As Double
        Public Property EmployeeTotalHouseRent As Double
        Public Property EmployeeHouseLoanInterest As Double
        Public Property EmployeeTotalMonth As Integer
        Public Property EmployeeTotalIncomeTax As Double

        ''' <summary>
        ''' Allowance totals are stored, not computed, so they need not equal the sum of the
        ''' individual allowances.
        ''' </summary>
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

        ''' <summary>
        ''' EmployeeTotalDeductions is likewise set by the caller and is not derived from the
        ''' deduction properties that follow.
        ''' </summary>
        Public Property EmployeeTotalDeductions As Double
        Public Property EmployeeSocialSecurityDeduction As Double
        Public Property EmployeeAdvanceDeduction As Double
        Public Property EmployeeLoanDeductions As Double
        Public Property EmployeeBankLoanDeductions As Double
        Public Property EmployeeSalaryDifferanceDeduction As Double
        Public Property EmployeeMedicalInsuranceDeduction As Double

    End Class

End Namespace
