Namespace Daltedex.Business.Reports.ReportViews

    ''' <summary>
    ''' Each row carries the employer header and one employee's yearly figures.
    ''' </summary>
    Public Class AR3View

        ''' <summary>
        ''' Every property here is an auto-property with no logic, so the class only carries values
        ''' set by whatever fills it; Year is held as text and gets no numeric or range check.
        ''' </summary>
        Public Property Year As String
        ''' <summary>
        ''' LocalCurrencyDecimals and LocalCurrencyFormat are set separately; nothing here keeps
        ''' them consistent.
        ''' </summary>
        Public Property LocalCurrencyDecimals As Integer
        ''' <summary>
        ''' LocalCurrencyFormat is a plain string; nothing in this class applies it to the decimal
        ''' amounts below.
        ''' </summary>
        Public Property LocalCurrencyFormat As String
        ''' <summary>
        ''' Each row has its own set of these employer header properties, so rows for one employer
        ''' match only if they are filled the same way.
        ''' </summary>
        Public Property SocialSecurityPropertyName As String
        Public Property PropertyName As String
        Public Property PropertyIncomeTaxNumber As String
        Public Property PropertyAddress As String
        Public Property PropertyPOBox As String
        Public Property PropertyPhone As String

        ''' <summary>
        ''' String properties left unset hold Nothing.
        ''' </summary>
        Public Property EmployeeNumber As String
        Public Property EmployeeName As String
        Public Property EmployeeIncomeTaxNumber As String
        Public Property EmployeePassportOrNationalNumber As String
        Public Property EmployeeNationalityName As String
        Public Property EmployeeMaritalStatusCode As String
        Public Property EmployeeMaritalStatusName As String
        Public Property EmployeeStartDate As Date
        ''' <summary>
        ''' Date is a value type, so an unset termination date holds 01/01/0001 rather than Nothing.
        ''' </summary>
        Public Property EmployeeTerminationDate As Date
        Public Property EmployeeAddress As String
        ''' <summary>
        ''' TotalChildren, TotalParents and TotalOtherDependats are independent counts; no overall
        ''' dependant total is kept or computed here.
        ''' </summary>
        Public Property TotalChildren As Integer
        Public Property TotalParents As Integer
        Public Property TotalOtherDependats As Integer

        ''' <summary>
        ''' Decimal amounts default to 0 when unset, so a zero here cannot be told apart from a
        ''' figure that was never filled.
        ''' </summary>
        Public Property EmployeeTotalBasicSalary As Decimal
        Public Property EmployeeTotalHouseRent As Decimal
        Public Property EmployeeHouseLoanInterest As Decimal
        ''' <summary>
        ''' EmployeeTotalMonth is an integer count alongside the money totals; no amount here is
        ''' divided by it or checked against it.
        ''' </summary>
        Public Property EmployeeTotalMonth As Integer
        Public Property EmployeeTotalIncomeTax As Decimal
        ''' <summary>
        ''' These two totals are separate fields; setting one never fills the other.
        ''' </summary>
        Public Property EmployeeTotalKindAllowances As Decimal
        Public Property EmployeeTotalInKindAllowances As Decimal
        'Allowances
        Public Property EmployeeBounsAllowance As Decimal
        Public Property EmployeeTaxOnTaxAllowance As Decimal
        Public Property EmployeeOverTimeAllowance As Decimal
        Public Property EmployeeServiceChargeAllowance As Decimal
        Public Property EmployeeMealAllowance As Decimal
        Public Property EmployeeReturnSocialSecurityAllowance As Decimal
        Public Property EmployeeTransportationAllowance As Decimal
        Public Property EmployeeReturnIncomeTaxAllowance As Decimal
        Public Property EmployeeBasicSalaryDifferanceAllowance As Decimal
        'Deductions
        Public Property EmployeeTotalDeductions As Decimal
        Public Property EmployeeSocialSecurityDeduction As Decimal
        Public Property EmployeeAdvanceDeduction As Decimal
        Public Property EmployeeLoanDeductions As Decimal
        Public Property EmployeeBankLoanDeductions As Decimal
        Public Property EmployeeSalaryDifferanceDeduction As Decimal
        Public Property EmployeeMedicalInsuranceDeduction As Decimal


    End Class

End Namespace
