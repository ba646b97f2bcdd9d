' Builds the data for the AR3 payroll report by first checking that the cluster, property, session
' and pay-month range filters are set. It then pulls payroll, employee, property, allowance,
' deduction, loan and dependant data into memory and joins them into one flat list of AR3 rows.
' getDatasource hands that list to the base report as a single enumerable. GetCustomDatasource
' instead builds separate data source objects for customized reports, which share one lazily built
' FilterView and are linked by the employee-key relations in GetCustomRelationList. Both paths
' call CreatePayMonthList(PeriodEnum.ByPayMonth) before any data is pulled.
Imports System.Data.Objects.SqlClient
Imports System.Linq.Expressions
Imports DataSource = Raldano.Bayan.Business.Reports.CustomReport.DataSource
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll
Imports Raldano.Bayan.Entities
Imports Raldano.Core

Namespace Bayan.Business.Reports
Partial Public Class AR3Report
    Inherits MonthlyPayrollBase

    ''' <summary>
    ''' Always True; GetCustomDatasource passes this value to the allowance, deduction,
    ''' basic-details and pay-month data sources.
    ''' </summary>
    Public Overrides ReadOnly Property YTDBehavior As Boolean
        Get
            Return True
        End Get
    End Property

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Checks the filters before GetAR3DataSource is called, so no query is built or run when
        ' they are incomplete.
        If ValidFilters = False Then Throw New Entities.Extensions.ReportException()

        ' The list always holds exactly one item, the materialized AR3 list from GetAR3DataSource.
        Dim List As New Generic.List(Of IEnumerable)
        List.Add(GetAR3DataSource)
        Return List
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' All three codes must be non-empty, and both pay months must pass CheckPayMonth.
            ' AndAlso skips the ToPayMonth check once FromPayMonth fails.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not (CheckPayMonth(FromPayMonth) AndAlso CheckPayMonth(ToPayMonth)) Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Backing field for FilterView; it stays Nothing until the first read.
    ''' </summary>
    Private _FilterView As IQueryable(Of FilterView)
    Public ReadOnly Property FilterView As IQueryable(Of FilterView)
        Get
            ' GetFilterView runs once per report instance and the result is reused afterwards.
            ' Filter changes made after the first read are therefore not reflected in this view.
            If _FilterView Is Nothing Then _FilterView = GetFilterView()
            Return _FilterView
        End Get
    End Property

#Region " Classes "
    ''' <summary>
    ''' Payroll figures keyed by cluster, property, employee and Year. Year is a string, but
    ''' GetAR3DataSource converts it with CInt, so it must hold an integer text such as "2015".
    ''' </summary>
    Public Class AR3Payroll
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeTotalBasicSalary As Double
        Public Property EmployeeTotalHouseRent As Double
        Public Property EmployeeTotalIncomeTax As Double
        Public Property EmployeeHouseLoanInterest As Double
        Public Property EmployeeTotalMonth As Integer
        Public Property Year As String
    End Class
    ''' <summary>
    ''' Allowance totals with the same key as AR3Payroll. GetAR3DataSource matches them on employee
    ''' number and Year, and uses 0 for every field when no row matches.
    ''' </summary>
    Public Class AR3AllowancesView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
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
        Public Property Year As String
    End Class
    ''' <summary>
    ''' Raw deduction rows; GetAR3Deductions uses DeductionKey to choose which AR3DeductionsView
    ''' field each Amount is added to.
    ''' </summary>
    Public Class YTDDeductionsView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property Year As String
        Public Property DeductionCode As String
        Public Property DeductionKey As String
        Public Property Amount As Double
    End Class
    ''' <summary>
    ''' Loan rows are not summed before the join. GetAR3DataSource copies each matching row's Amount
    ''' straight into EmployeeLoanDeductions.
    ''' </summary>
    Public Class YTDLoansView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property Year As String
        Public Property DeductionCode As String
        Public Property Amount As Double
    End Class
    ''' <summary>
    ''' One row per cluster, property, employee and Year, as produced by GetAR3Deductions.
    ''' </summary>
    Public Class AR3DeductionsView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeTotalDeductions As Double
        Public Property EmployeeSocialSecurityDeduction As Double
        Public Property EmployeeAdvanceDeduction As Double
        Public Property EmployeeBankLoanDeductions As Double
        Public Property EmployeeSalaryDifferanceDeduction As Double
        Public Property EmployeeMedicalInsuranceDeduction As Double
        Public Property Year As String
    End Class
    ''' <summary>
    ''' Dependant counts carry no Year, so GetAR3DataSource matches them on employee number alone.
    ''' The same counts appear on every year's row for that employee.
    ''' </summary>
    Public Class AR3EmployeeDependantView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property TotalChildren As Integer
        Public Property TotalParents As Integer
        Public Property TotalOtherDependats As Integer
    End Class
    ''' <summary>
    ''' Property header data plus currency formatting; GetPopertyView builds LocalCurrencyFormat
    ''' from the currency's decimal count.
    ''' </summary>
    Public Class PropertyView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property AlternateLanguageCode As String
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
    End Class
    ''' <summary>
    ''' Adds tax, identity, date, marital and address fields to EmployeeBase. GetEmployees also
    ''' fills the key and name fields that EmployeeBase supplies.
    ''' </summary>
    Public Class EmployeeView
        Inherits Views.BuiltIn.General.EmployeeBase
        Public Property EmployeeStartDate As Date
        Public Property EmployeeTerminationDate As Date
        Public Property EmployeeIncomeTaxNumber As String
        Public Property EmployeePassportOrNationalNumber As String
        Public Property EmployeeNationalityName As String
        Public Property EmployeeNationalityNameAlternate As String
        Public Property EmployeeMaritalStatusCode As String
        Public Property EmployeeMaritalStatusName As String
        Public Property EmployeeMaritalStatusNameAlternate As String
        Public Property EmployeeNationalNumber As String
        Public Property EmployeeAddress As String
        Public Property EmployeeAddressAlternate As String
    End Class
#End Region

#Region " Methods "
    ''' <summary>
    ''' Keeps only the property whose code equals the report's PropertyCode. The projection stays an
    ''' IQueryable, so SqlFunctions.Replicate is translated to SQL. For example, CurrencyDecimals 2
    ''' yields the format "#,##0.00".
    ''' </summary>
    Private Function GetPopertyView() As IQueryable(Of PropertyView)
        Dim Properties = From CurrentProperty In ST.GetProperties(ClusterCode)
                         Where CurrentProperty.PropertyCode = PropertyCode

        Return From CurrentProperty In Properties
               Select New PropertyView With {
                   .ClusterCode = CurrentProperty.ClusterCode,
                   .PropertyCode = CurrentProperty.PropertyCode,
                   .SocialSecurityPropertyName = CurrentProperty.SocialSecurityPropertyName,
                   .AlternateLanguageCode = CurrentProperty.PropertyPreference.AlternateLanguageCode,
                   .PropertyName = CurrentProperty.PropertyName,
                   .PropertyNameAlternate = CurrentProperty.PropertyNameAlternate,
                   .PropertyIncomeTaxNumber = CurrentProperty.PropertyIncomeTaxNumber,
                   .PropertyPOBox = CurrentProperty.PropertyPOBox,
                   .PropertyPhone = CurrentProperty.PropertyPhone,
                   .PropertyAddress = CurrentProperty.PropertyAddress,
                   .PropertyAddressAlternate = CurrentProperty.PropertyAddressAlternate,
                   .LocalCurrencyFormat = "#,##0." & SqlFunctions.Replicate("0", CurrentProperty.Country.Currency.CurrencyDecimals),
                   .LocalCurrencyDecimals = CurrentProperty.Country.Currency.CurrencyDecimals
               }
    End Function
    ''' <summary>
    ''' Collapses the raw rows from GetYTDDeductions into one AR3DeductionsView per employee and
    ''' year. The query is only composed here and runs when GetAR3DataSource calls ToList.
    ''' </summary>
    Private Function GetAR3Deductions() As IQueryable(Of AR3DeductionsView)
        Dim YTDDeductions = GetYTDDeductions()
        ' Inside this Select, ClusterCode, PropertyCode, EmployeeNumber and Year are the group key
        ' fields, which shadow the report's own filter properties. Each per-key deduction field sums
        ' only the rows with its key and ignores every other key, and EmployeeTotalDeductions sums
        ' every row. For example, rows ADV 100, ADV 50 and SSD 30 give EmployeeAdvanceDeduction 150,
        ' EmployeeSocialSecurityDeduction 30, EmployeeTotalDeductions 180 and zero for the rest.
        Return From YTDDeduction In YTDDeductions
               Group YTDDeduction By YTDDeduction.ClusterCode, YTDDeduction.PropertyCode, YTDDeduction.EmployeeNumber, YTDDeduction.Year Into YTDDeductionGroup = Group
               Select New AR3DeductionsView With {
                   .ClusterCode = ClusterCode,
                   .PropertyCode = PropertyCode,
                   .EmployeeNumber = EmployeeNumber,
                   .Year = Year,
                   .EmployeeTotalDeductions = YTDDeductionGroup.Sum(Function(x) x.Amount),
                   .EmployeeAdvanceDeduction = YTDDeductionGroup.Sum(Function(x) If(x.DeductionKey = "ADV", x.Amount, 0)),
                   .EmployeeBankLoanDeductions = YTDDeductionGroup.Sum(Function(x) If(x.DeductionKey = "CLD", x.Amount, 0)),
                   .EmployeeMedicalInsuranceDeduction = YTDDeductionGroup.Sum(Function(x) If(x.DeductionKey = "MDI", x.Amount, 0)),
                   .EmployeeSalaryDifferanceDeduction = YTDDeductionGroup.Sum(Function(x) If(x.DeductionKey = "BSD", x.Amount, 0)),
                   .EmployeeSocialSecurityDeduction = YTDDeductionGroup.Sum(Function(x) If(x.DeductionKey = "SSD", x.Amount, 0))
               }
    End Function
    ''' <summary>
    ''' Groups dependants per cluster, property and employee and counts them by type code. S and D
    ''' count as children, F and M as parents, and B, T, H, O and W as others. A code outside these
    ''' sets is counted in none of the three totals. As in GetAR3Deductions, the group key names
    ''' shadow the report's filter properties inside the Select.
    ''' </summary>
    Private Function GetAR3EmployeeDependant() As IQueryable(Of AR3EmployeeDependantView)

        ' Dependants are fetched for the report's cluster and property only.
        Dim EmployeeDependants = GetEmployeeDependant(DataContext, ClusterCode, PropertyCode)
        Return From Dependant In EmployeeDependants
               Group Dependant By Dependant.ClusterCode, Dependant.PropertyCode, Dependant.EmployeeNumber Into Group
               Select New AR3EmployeeDependantView With {
                   .ClusterCode = ClusterCode,
                   .PropertyCode = PropertyCode,
                   .EmployeeNumber = EmployeeNumber,
                   .TotalChildren = Group.Count(Function(x) x.DependantTypeCode = "S" Or x.DependantTypeCode = "D"),
                   .TotalParents = Group.Count(Function(x) x.DependantTypeCode = "F" Or x.DependantTypeCode = "M"),
                   .TotalOtherDependats = Group.Count(Function(x) x.DependantTypeCode = "B" Or x.DependantTypeCode = "T" Or x.DependantTypeCode = "H" Or x.DependantTypeCode = "O" Or x.DependantTypeCode = "W")
               }
    End Function
    ''' <summary>
    ''' Projects the employees of the report's cluster and property into EmployeeView.
    ''' </summary>
    Private Function GetEmployees() As IQueryable(Of EmployeeView)
        Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)

        ' Foreigners get Nothing as passport or national number; everyone else gets
        ' NationalNumber. The termination date is kept only when the state code is "T" and a date
        ' exists; otherwise it is New Date(), which is DateTime.MinValue. A gender code of "M"
        ' selects the M marital-state names, and any other code selects the F names.
        Return From Employee In Employees
               Select New EmployeeView With {
                   .ClusterCode = Employee.ClusterCode,
                   .PropertyCode = Employee.PropertyCode,
                   .EmployeeNumber = Employee.EmployeeNumber,
                   .EmployeeIncomeTaxNumber = Employee.IncomeTaxNumber,
                   .EmployeeMaritalStatusCode = Employee.MaritalStateCode,
                   .EmployeeShortName = Employee.EmployeeShortName,
                   .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                   .EmployeeStandardName = Employee.EmployeeStandardName,
                   .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                   .EmployeeFullName = Employee.EmployeeFullName,
                   .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                   .EmployeePassportOrNationalNumber = If(Employee.Foreigner, Nothing, Employee.NationalNumber),
                   .EmployeeNationalityNameAlternate = Employee.Country.NationalityNameAlternate,
                   .EmployeeNationalityName = Employee.Country.NationalityName,
                   .EmployeeStartDate = Employee.StartDate,
                   .EmployeeTerminationDate = If(Employee.EmployeeStateCode = "T" And Employee.TerminationDate.HasValue, Employee.TerminationDate, New Date()),
                   .EmployeeMaritalStatusNameAlternate = If(Employee.GenderCode = "M", Employee.MaritalState.MaritalStateNameAlternateM, Employee.MaritalState.MaritalStateNameAlternateF),
                   .EmployeeMaritalStatusName = If(Employee.GenderCode = "M", Employee.MaritalState.MaritalStateNameM, Employee.MaritalState.MaritalStateNameF),
                   .EmployeeAddress = Employee.Address,
                   .EmployeeAddressAlternate = Employee.AddressAlternate
               }
    End Function
    ''' <summary>
    ''' Assembles the rows returned by getDatasource, one AR3 per combination of payroll, employee,
    ''' property and any matching allowance, deduction, loan and dependant rows.
    ''' </summary>
    Private Function GetAR3DataSource() As List(Of AR3)

        ' Runs before any of the queries below are materialized, the same step GetCustomDatasource
        ' takes before building its files.
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        ' Each source is turned into a list first, so every one runs as its own database query and
        ' all joins happen in memory. Employee and property use inner joins: a payroll row with no
        ' employee of the same number, or no property of the same code, is dropped. Those joins
        ' compare only the number or code because GetEmployees and GetPopertyView are already
        ' limited to the report's cluster and property. The four Group Join plus DefaultIfEmpty
        ' pairs act as left joins; a missing match becomes Nothing, which the Select replaces with
        ' 0.
        Dim ItemsList =
                From Payroll In GetAR3Payroll.ToList
                Join Employee In GetEmployees.ToList On Payroll.EmployeeNumber Equals Employee.EmployeeNumber
                Join CurrentProperty In GetPopertyView.ToList On Payroll.PropertyCode Equals CurrentProperty.PropertyCode
                Group Join Allowance In GetAR3Allowances.ToList On Payroll.EmployeeNumber Equals Allowance.EmployeeNumber And Payroll.Year Equals Allowance.Year Into AllowanceGroup = Group
                Group Join Deduction In GetAR3Deductions.ToList On Payroll.EmployeeNumber Equals Deduction.EmployeeNumber And Payroll.Year Equals Deduction.Year Into DeductionGroup = Group
                Group Join Loan In GetYTDLoanDeductions.ToList On Payroll.EmployeeNumber Equals Loan.EmployeeNumber And Payroll.Year Equals Loan.Year Into LoanGroup = Group
                Group Join Dependant In GetAR3EmployeeDependant.ToList On Payroll.EmployeeNumber Equals Dependant.EmployeeNumber Into DependantGroup = Group
                From Dependant In DependantGroup.DefaultIfEmpty()
                From Loan In LoanGroup.DefaultIfEmpty()
                From Deduction In DeductionGroup.DefaultIfEmpty()
                From Allowance In AllowanceGroup.DefaultIfEmpty()
                Select New AR3 With {
                    .PropertyName = CurrentProperty.PropertyName,
                    .PropertyNameAlternate = CurrentProperty.PropertyNameAlternate,
                    .PropertyAddress = CurrentProperty.PropertyAddress,
                    .PropertyAddressAlternate = CurrentProperty.PropertyAddressAlternate,
                    .PropertyIncomeTaxNumber = CurrentProperty.PropertyIncomeTaxNumber,
                    .PropertyPhone = CurrentProperty.PropertyPhone,
                    .PropertyPOBox = CurrentProperty.PropertyPOBox,
                    .SocialSecurityPropertyName = CurrentProperty.SocialSecurityPropertyName,
                    .Year = Payroll.Year,
                    .YearAsInteger = CInt(Payroll.Year),
                    .LocalCurrencyDecimals = CurrentProperty.LocalCurrencyDecimals,
                    .LocalCurrencyFormat = CurrentProperty.LocalCurrencyFormat,
                    .AlternateLanguageCode = CurrentProperty.AlternateLanguageCode,
                    .EmployeeNumber = Employee.EmployeeNumber,
                    .EmployeeShortName = Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                    .EmployeeIncomeTaxNumber = Employee.EmployeeIncomeTaxNumber,
                    .EmployeePassportOrNationalNumber = Employee.EmployeePassportOrNationalNumber,
                    .EmployeeNationalityName = Employee.EmployeeNationalityName,
                    .EmployeeNationalityNameAlternatee = Employee.EmployeeNationalityNameAlternate,
                    .EmployeeMaritalStatusCode = Employee.EmployeeMaritalStatusCode,
                    .EmployeeStartDate = Employee.EmployeeStartDate,
                    .EmployeeTerminationDate = Employee.EmployeeTerminationDate,
                    .EmployeeMaritalStatusName = Employee.EmployeeMaritalStatusName,
                    .EmployeeMaritalStatusNameAlternate = Employee.EmployeeMaritalStatusNameAlternate,
                    .EmployeeAddress = Employee.EmployeeAddress,
                    .EmployeeAddressAlternate = Employee.EmployeeAddressAlternate,
                    .TotalChildren = If(Dependant IsNot Nothing, Dependant.TotalChildren, 0),
                    .TotalParents = If(Dependant IsNot Nothing, Dependant.TotalParents, 0),
                    .TotalOtherDependats = If(Dependant IsNot Nothing, Dependant.TotalOtherDependats, 0),
                    .EmployeeTotalBasicSalary = Payroll.EmployeeTotalBasicSalary,
                    .EmployeeTotalIncomeTax = Payroll.EmployeeTotalIncomeTax,
                    .EmployeeTotalHouseRent = Payroll.EmployeeTotalHouseRent,
                    .EmployeeHouseLoanInterest = Payroll.EmployeeHouseLoanInterest,
                    .EmployeeTotalMonth = Payroll.EmployeeTotalMonth,
                    .EmployeeTotalKindAllowances = If(Allowance IsNot Nothing, Allowance.EmployeeTotalKindAllowances, 0),
                    .EmployeeTotalInKindAllowances = If(Allowance IsNot Nothing, Allowance.EmployeeTotalInKindAllowances, 0),
                    .EmployeeBounsAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeBounsAllowance, 0),
                    .EmployeeTaxOnTaxAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeTaxOnTaxAllowance, 0),
                    .EmployeeOverTimeAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeOverTimeAllowance, 0),
                    .EmployeeServiceChargeAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeServiceChargeAllowance, 0),
                    .EmployeeMealAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeMealAllowance, 0),
                    .EmployeeReturnIncomeTaxAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeReturnIncomeTaxAllowance, 0),
                    .EmployeeReturnSocialSecurityAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeReturnSocialSecurityAllowance, 0),
                    .EmployeeTransportationAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeTransportationAllowance, 0),
                    .EmployeeBasicSalaryDifferanceAllowance = If(Allowance IsNot Nothing, Allowance.EmployeeBasicSalaryDifferanceAllowance, 0),
                    .EmployeeTotalDeductions = If(Deduction IsNot Nothing, Deduction.EmployeeTotalDeductions, 0),
                    .EmployeeSocialSecurityDeduction = If(Deduction IsNot Nothing, Deduction.EmployeeSocialSecurityDeduction, 0),
                    .EmployeeAdvanceDeduction = If(Deduction IsNot Nothing, Deduction.EmployeeAdvanceDeduction, 0),
                    .EmployeeBankLoanDeductions = If(Deduction IsNot Nothing, Deduction.EmployeeBankLoanDeductions, 0),
                    .EmployeeSalaryDifferanceDeduction = If(Deduction IsNot Nothing, Deduction.EmployeeSalaryDifferanceDeduction, 0),
                    .EmployeeMedicalInsuranceDeduction = If(Deduction IsNot Nothing, Deduction.EmployeeMedicalInsuranceDeduction, 0),
                    .EmployeeLoanDeductions = If(Loan IsNot Nothing, Loan.Amount, 0)
                }

        ' This ToList executes the in-memory query. Each combination of matches yields a row, so
        ' two loan rows for one employee and year produce two AR3 rows that repeat the same
        ' payroll, allowance and deduction figures. CInt(Payroll.Year) throws InvalidCastException
        ' when Year is not numeric text.
        Return ItemsList.ToList
    End Function

#End Region

#Region " OverRidable "

#Region " Load Report "

    ''' <summary>
    ''' Returns False.
    ''' </summary>
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        ' Returns the stored report definition bytes selected by ReportEnum.AR3.
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.AR3)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            ' Returns False, like LoadMasterPage.
            Return False
        End Get
    End Property
#End Region

#Region " Processing "
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Returns Nothing, so no processing method object is supplied for this report.
        Return Nothing
    End Function

#End Region

#Region " Options "

#Region " Register Methods "

    Public Overrides Sub RegisterDateOptions()
        ' DL holds the first payroll month of each year for the report's cluster and property. It
        ' serves as both the selectable list and the source of the default value.
        Dim DL = Helper.GetFirstPayRollMonthOfYearsDS(DataContext, ClusterCode, PropertyCode)
        ' PayMonthFrom is a pick-list over DL, and its default is the last entry of DL.
        FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String) _
                                                                                        (DateSelectionEnum.PayMonthFrom, DL.Last, DL, Nothing, Nothing, GetType(String)))

        ' PayMonthTo has no preset value and is enabled. AcceptDateOutsidePeriod allows a date
        ' outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum) _
                (DateSelectionEnum.PayMonthTo, Nothing, New ReportAttributes With {
     .AcceptDateOutsidePeriod = True,
     .Enable = True
}))
    End Sub
    ''' <summary>
    ''' Empty body: no grouping options are registered.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The Or combines four flags, so the employee, employee-type, admin-unit and occupation
        ' multi-selections are all registered in one call.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub
    Public Overrides Sub RegisterOptions()
        ' Adds the Hijri dates option to the filter criteria.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        ' Adds the employee status option through the base class helper.
        AddEmployeeStatusOption()
    End Sub
    ''' <summary>
    ''' Empty body, like the sort and group overrides that follow.
    ''' </summary>
    Public Overrides Sub RegisterPrintOptions()
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
    End Sub
    Public Overrides Sub RegisterSortingOptions()
    End Sub

#End Region

#Region " Register Lexicon "

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' Returns Nothing as the main title.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' Returns Nothing as the first subtitle.
            Return Nothing
        End Get
    End Property

#End Region

#Region " Customized Reports "

    Public Overrides ReadOnly Property AllowCustomization As Boolean
        Get
            ' Returns True, which turns on customization; GetCustomDatasource and
            ' GetCustomRelationList below supply its data and relations.
            Return True
        End Get
    End Property

#Region " Variables "

    Public Overrides Sub RegisterVariables()
        ' Registers the master currency format variables, then the date and time format variables,
        ' for customized reports.
        AddMasterCurrencyFormatVeriables()
        AddDateAndTimeFormatVeriables()
    End Sub

#End Region

#Region " Datasource "
    ''' <summary>
    ''' Builds new data source objects on every read, and CreatePayMonthList runs again each time.
    ''' The AR3, allowance, deduction and basic-details files share the single cached FilterView
    ''' instance. The PayrollMonth file gets no FilterView.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomDatasource As Generic.List(Of DataSource.Base.Base)
        Get
            Dim Files As New Generic.List(Of DataSource.Base.Base)

            'inialize files with data
            CreatePayMonthList(PeriodEnum.ByPayMonth)

            ' Unlike the other four files, the AR3 data source is constructed without the
            ' YTDBehavior argument.
            Dim AR3File = New DataSource.AR3(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView)
            AR3File.FilterView = FilterView

            Dim EmployeeAllowancesFile = New DataSource.EmployeeAllowances(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView, YTDBehavior)
            EmployeeAllowancesFile.FilterView = FilterView

            Dim EmployeeDeductionFile = New DataSource.EmployeeDeductions(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView, YTDBehavior)
            EmployeeDeductionFile.FilterView = FilterView

            Dim MonthlyEmployeeBasicDetailsFile = New DataSource.MonthlyEmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView, YTDBehavior)
            MonthlyEmployeeBasicDetailsFile.FilterView = FilterView

            ' The PayrollMonth file is created without a FilterView assignment.
            Dim PayrollMonthFile = New DataSource.PayrollMonth(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView, YTDBehavior)

            'Add all files to the datasource
            Files.Add(AR3File)
            Files.Add(EmployeeAllowancesFile)
            Files.Add(EmployeeDeductionFile)
            Files.Add(MonthlyEmployeeBasicDetailsFile)
            Files.Add(PayrollMonthFile)

            ' The caller receives a fresh list on each read of the property.
            Return Files
        End Get
    End Property
#End Region

#Region " Relations "

    ''' <summary>
    ''' Defines two parent-child relations, Employee to Allowance and Employee to Deduction. Both
    ''' use GetEmployeeKeyColumns on each side, so rows link on the full employee key. No relation
    ''' is defined for the other files.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomRelationList As Generic.List(Of DataSource.Base.Relation)
        Get
            Dim List As New Generic.List(Of DataSource.Base.Relation)
            List.Add(New DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "Allowance", .ChildColumns = DataSource.Base.Relation.GetEmployeeKeyColumns})
            List.Add(New DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "Deduction", .ChildColumns = DataSource.Base.Relation.GetEmployeeKeyColumns})


            Return List
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Design Preview "

    Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            ' Returns a fixed count of 10 for the design view.
            Return 10
        End Get
    End Property

#End Region

#End Region

End Class
End Namespace
