' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/EmployeeFreeSelectionView.vb (the sibling line's report view), in the Bayan types.

Namespace Bayan.Business.Reports.ReportViews

    ''' <summary>
    ''' Free selection row that adds passport, permit, ID, insurance, ticket, locker and code fields
    ''' to the fields inherited from EmployeeProfileView.
    ''' </summary>
    Public Class EmployeeFreeSelectionView
        Inherits EmployeeProfileView

        Public Property PropertyName As String
        Public Property BasicSalary As Decimal
        Public Property PassPortNumber As String
        ''' <summary>
        ''' The document dates in this class are Date, not Date?. An unset date therefore reads as
        ''' the default Date value (1 January of year 1), not Nothing, and the report shows that
        ''' value.
        ''' </summary>
        Public Property PassPortExpDate As Date
        Public Property PassPortIssueDate As Date
        Public Property PassPortIssuePlace As String
        Public Property WorkPermitNumber As String
        Public Property WorkPermitExpDate As Date
        Public Property ResidencyPermitNumber As String
        Public Property ResidencyPermitExpDate As Date
        Public Property IDNumber As String
        Public Property IDExpDate As Date
        Public Property FamilyBookNumber As String
        Public Property FamilyBookExpDate As Date
        ''' <summary>
        ''' Boolean flags such as MIMember and LifeInsurance default to False, and Decimal amounts
        ''' default to 0, so an unset value looks the same as an explicit False or 0.
        ''' </summary>
        Public Property MIMember As Boolean
        Public Property MIClass As String
        Public Property LifeInsurance As Boolean
        Public Property PolicyNumber As String
        Public Property LifeInsuranceCoverage As Decimal
        Public Property WorkPermitName As String
        Public Property HRRemarks As String
        Public Property BusinessEmail As String
        Public Property EmployeeInterfaceCode As String
        Public Property TicketClassName As String
        Public Property TicketSectorName As String
        Public Property Sponsor As String
        Public Property GOSINumber As String
        Public Property MedicalCheckupRequired As Boolean
        Public Property LockerNumber As String
        Public Property LockerCombination As String
        Public Property TKNumber As String
        Public Property TKNumber2 As String
        Public Property TKShortCode As String
        Public Property PayMonth As String
        ''' <summary>
        ''' These codes sit beside the display names the base class carries (GenderName,
        ''' MaritalStatusName, NationalityName, ReligionName). A row can hold both the code and its
        ''' resolved name.
        ''' </summary>
        Public Property GenderCode As String
        Public Property MaritalStatusCode As String
        Public Property NationalityCode As String
        Public Property ReligionCode As String
        Public Property Foreigner As Boolean
        Public Property InterfaceCode As String
    End Class

    ''' <summary>
    ''' Payroll flavour of the free selection row. It shares only the EmployeeProfileView base with
    ''' EmployeeFreeSelectionView and declares its own fields, so code typed to one class cannot
    ''' take the other.
    ''' </summary>
    Public Class PREmployeeFreeSelectionView
        Inherits EmployeeProfileView

        Public Property PropertyName As String
        Public Property BasicSalary As Decimal
        ''' <summary>
        ''' The salary amounts are independent properties. The class does not compute or check any
        ''' relation between them, such as gross less deductions giving net, and whatever fills the
        ''' row sets each one.
        ''' </summary>
        Public Property DueSalary As Decimal
        Public Property SCAmount As Decimal
        Public Property ActualBasicSalary As Decimal
        Public Property TotalAllowances As Decimal
        Public Property TotalInKindAllowances As Decimal
        Public Property GrossSalary As Decimal
        Public Property TotalDeductions As Decimal
        Public Property NetSalary As Decimal
        Public Property SuspendSalary As Boolean

        Public Property GOSIMember As Boolean
        Public Property GOSINumber As String
        Public Property GOSISalary As Decimal
        ''' <summary>
        ''' Unlike the Date fields of EmployeeFreeSelectionView, this is Date?, so Nothing can mean
        ''' no enrollment date is set.
        ''' </summary>
        Public Property GOSIEnrollmentDate As Date?
        Public Property Returnss As Boolean
        Public Property GOSIEmployeeShare As Decimal
        Public Property GOSIEmployerShare As Decimal

        Public Property DeductIncomeTax As Boolean
        Public Property ReturnIncomeTax As Boolean
        Public Property YearlyHouseRent As Decimal
        Public Property FixedSCAmount As Boolean

        ''' <summary>
        ''' Each class declares its own GenderCode and MaritalStatusCode, because the shared base
        ''' holds only the resolved names.
        ''' </summary>
        Public Property GenderCode As String
        Public Property MaritalStatusCode As String
        Public Property SponserCode As String
        ''' <summary>
        ''' These amounts are separate from TotalAllowances, TotalInKindAllowances and
        ''' TotalDeductions, and nothing here keeps them equal.
        ''' </summary>
        Public Property CashAllowanceAmount As Decimal
        Public Property InkindAllowanceAmount As Decimal
        Public Property DeductionAmount As Decimal

    End Class

End Namespace
