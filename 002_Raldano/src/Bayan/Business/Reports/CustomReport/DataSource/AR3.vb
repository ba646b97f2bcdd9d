Imports System.Data.Objects.SqlClient
Imports Raldano.Bayan.Business.Reports.PublicEnums
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports.CustomReport.DataSource
    Partial Public Class AR3
        Inherits Base.MonthlyPayroll
        ''' <summary>
        ''' Always True for this report; the base class exposes this flag so the report can be
        ''' handled as year-to-date rather than as a single pay month.
        ''' </summary>
        Public Overrides ReadOnly Property YTDBehavior() As Boolean
            Get
                ' The getter has no branch, so nothing passed to the constructor changes the
                ' result for an instance of this class. The filter criteria and the design-view
                ' flag are among those arguments. Only a further override could return False.
                Return True
            End Get
        End Property

        ''' <summary>
        ''' All parameters except the design-view flag are passed ByRef and handed unchanged to the
        ''' base constructor. This class adds no state of its own at construction.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, DesginViewParameter As Boolean)
            ' In a VB constructor the call to MyBase.New must be the first statement, so the base
            ' is fully built before any code of this class runs. Nothing else happens here. The
            ' query methods run later, from GetDataSource, and read members such as DataContext,
            ' ST, ClusterCode and PropertyCode through the base.
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub

        ''' <summary>
        ''' Entry point for the report. The declared return type is Object, but the value is always
        ''' the List(Of AR3) built by GetAR3DataSource, so a caller that needs typed rows has to
        ''' cast to that list type. The two steps must stay in this order: set up the pay month list
        ''' first, then run the joins.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' The pay month list is built by pay month before any row query runs, so the queries
            ' that follow see the period setting this report expects.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' GetAR3DataSource ends with ToList, so the caller receives rows that are already
            ' loaded and no query is left to run when the object is enumerated. When no payroll
            ' row finds both an employee and a property, the result is an empty list, not Nothing.
            Return GetAR3DataSource()
        End Function

#Region "Fill DataSource"

        ''' <summary>
        ''' Returns the header details of the current property, looked up among the properties of
        ''' the current cluster. The final join matches on PropertyCode alone, so each payroll row
        ''' is repeated once for every row returned here. One row per property code keeps the output
        ''' at one row per payroll row.
        ''' </summary>
        Private Function GetPopertyView() As IQueryable(Of PropertyView)

            ' LocalCurrencyFormat is built in SQL from the currency's decimal count. For example,
            ' 3 decimals gives "#,##0.000" and 2 decimals gives "#,##0.00". LocalCurrencyDecimals
            ' carries the same count as a number for the report.
            Return (From CurrentProperty In ST.GetProperties(ClusterCode) Where CurrentProperty.PropertyCode = PropertyCode _
                Select New PropertyView With {.ClusterCode = CurrentProperty.ClusterCode,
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
                                                  })
        End Function
        ''' <summary>
        ''' Collapses the year-to-date deduction lines into one row per cluster, property, employee
        ''' and year. Each amount column is a conditional sum over one deduction key. Keys other
        ''' than the five listed add only to the total column, which sums every line.
        ''' </summary>
        Private Function GetAR3Deductions() As IQueryable(Of AR3DeductionsView)
            ' The source has the YTDDeductionsView shape: cluster, property, employee, year, code,
            ' key and amount per line. Nothing runs here. The GroupBy and Select below are
            ' composed onto the same IQueryable, so the grouping and conditional sums are sent as
            ' one query only when GetAR3DataSource calls ToList on this method's result. To add a
            ' key column, add one more conditional Sum with its own DeductionKey test and a
            ' matching property on AR3DeductionsView.
            Dim YTDDeductions As IQueryable(Of YTDDeductionsView) = GetYTDDeductions()

            ' Example: for one employee and year, lines ADV 100, ADV 50 and SSD 30 give
            ' EmployeeAdvanceDeduction 150 and EmployeeSocialSecurityDeduction 30. The CLD, MDI
            ' and BSD columns are 0. A group always holds at least one line, so every sum has
            ' something to add. Key matching is exact equality on DeductionKey.
            Return YTDDeductions.GroupBy(Function(MPP) New With {Key MPP.ClusterCode,
                                                                 Key MPP.PropertyCode,
                                                                 Key MPP.EmployeeNumber,
                                                                 Key MPP.Year
                                                                },
                                         Function(GP, PP) New With {
                                            GP.ClusterCode,
                                            GP.PropertyCode,
                                            GP.EmployeeNumber,
                                            GP.Year,
                                            .PP = PP
                                            }).
              Select(Function(Deduction) New AR3DeductionsView With {.ClusterCode = Deduction.ClusterCode,
                                                                         .PropertyCode = Deduction.PropertyCode,
                                                                         .EmployeeNumber = Deduction.EmployeeNumber,
                                                                         .Year = Deduction.Year,
                                                                         .EmployeeAdvanceDeduction = Deduction.PP.Sum(Function(x) If(x.DeductionKey = "ADV", x.Amount, 0)),
                                                                         .EmployeeBankLoanDeductions = Deduction.PP.Sum(Function(x) If(x.DeductionKey = "CLD", x.Amount, 0)),
                                                                         .EmployeeMedicalInsuranceDeduction = Deduction.PP.Sum(Function(x) If(x.DeductionKey = "MDI", x.Amount, 0)),
                                                                         .EmployeeSalaryDifferanceDeduction = Deduction.PP.Sum(Function(x) If(x.DeductionKey = "BSD", x.Amount, 0)),
                                                                          .EmployeeSocialSecurityDeduction = Deduction.PP.Sum(Function(x) If(x.DeductionKey = "SSD", x.Amount, 0)),
                                                                         .EmployeeTotalDeductions = Deduction.PP.Sum(Function(x) x.Amount)
                                                                         })
        End Function
        ''' <summary>
        ''' Counts dependants per cluster, property and employee. Year plays no part in the
        ''' grouping, so every year row of an employee gets the same counts.
        ''' </summary>
        Private Function GetAR3EmployeeDependant() As IQueryable(Of AR3EmployeeDependantView)
            ' Students counts every dependant flagged as a student, whatever its type code. The
            ' other three counts depend only on DependantTypeCode: "S" and "D" count as children,
            ' "F" and "M" as parents, and "B", "T", "H", "O" and "W" as other dependants. A
            ' dependant with any other code falls into none of these three counts. Example:
            ' dependants S (student), D, F and W give Students 1, TotalChildren 2, TotalParents 1
            ' and TotalOtherDependats 1.
            Return (From Dependant In FunctionsModule.GetEmployeeDependant(DataContext, ClusterCode, PropertyCode)
                    Group By Dependant.ClusterCode,
                        Dependant.PropertyCode,
                        Dependant.EmployeeNumber Into DependantGroup =
                        Group
               Select New AR3EmployeeDependantView With {.ClusterCode = ClusterCode,
                                                         .PropertyCode = PropertyCode,
                                                         .EmployeeNumber = EmployeeNumber,
                                                         .Students = (From Dependant In DependantGroup
                                                                      Where Dependant.Student).Count,
                                                         .TotalChildren =
                                                             (From Dependant In
                                                                  DependantGroup
                                                              Where
                                                                  ' Children are type codes S and D. Students, above,
                                                                  ' looks only at the Student flag, so a student with
                                                                  ' code S or D is counted both there and here. The
                                                                  ' four counts can therefore add up to more than the
                                                                  ' number of dependants. Example: dependants S
                                                                  ' (student), S and D give Students 1 and
                                                                  ' TotalChildren 3. VB's Or evaluates both
                                                                  ' comparisons, which changes nothing here because
                                                                  ' neither side has side effects.
                                                                  Dependant.DependantTypeCode _
                                                                  = "S" Or
                                                                  Dependant.DependantTypeCode _
                                                                  = "D").Count,
                                                         .TotalParents =
                                                             (From Dependant In
                                                                  DependantGroup
                                                              Where
                                                                  ' Parents are codes F and M. No code appears in more
                                                                  ' than one of the three type lists, so one dependant
                                                                  ' adds to at most one of TotalChildren, TotalParents
                                                                  ' and TotalOtherDependats. A dependant whose code is
                                                                  ' Nothing matches no comparison. It adds only to
                                                                  ' Students, and only when its Student flag is set.
                                                                  Dependant.DependantTypeCode _
                                                                  = "F" Or
                                                                  Dependant.DependantTypeCode _
                                                                  = "M").Count,
                                                         .TotalOtherDependats =
                                                             (From Dependant In
                                                                  DependantGroup
                                                              Where
                                                                  ' Other dependants are codes B, T, H, O and W. A new
                                                                  ' type code is counted nowhere until a comparison
                                                                  ' for it is added to exactly one of these three
                                                                  ' Where clauses. Adding it to two of them would
                                                                  ' count the same dependant twice on the report row.
                                                                  Dependant.DependantTypeCode _
                                                                  = "B" Or
                                                                  Dependant.DependantTypeCode _
                                                                  = "T" Or
                                                                  Dependant.DependantTypeCode _
                                                                  = "H" Or
                                                                  Dependant.DependantTypeCode _
                                                                  = "O" Or
                                                                  Dependant.DependantTypeCode _
                                                                  = "W").Count})

        End Function
        ''' <summary>
        ''' Projects the employees of the current cluster and property into the flat shape the
        ''' report needs. The third argument to GetEmployees is passed as True.
        ''' </summary>
        Private Function GetEmployees() As IQueryable(Of EmployeeView)

            ' EmployeePassportOrNationalNumber is Nothing for foreigners and the national number
            ' otherwise. EmployeeTerminationDate is set only when the state code is "T" and a
            ' termination date exists. In every other case it is New Date, 01/01/0001, because the
            ' target property is a non-nullable Date. The marital status names use the male
            ' variants when GenderCode is "M" and the female variants for any other value,
            ' including Nothing.
            Return (From Employee In
                         Me.ST.GetEmployees(ClusterCode, PropertyCode, True) Select New EmployeeView With {.ClusterCode _
                                                                                                          = Employee.ClusterCode,
                                                                                                      .PropertyCode _
                                                                                                          = Employee.PropertyCode,
                                                                                                      .EmployeeNumber _
                                                                                                          = Employee.EmployeeNumber,
                                                                                                      .EmployeeIncomeTaxNumber _
                                                                                                          = Employee.IncomeTaxNumber,
                                                                                                      .EmployeeMaritalStatusCode _
                                                                                                          =
                                                                                                          Employee.MaritalStateCode,
                                                                                                      .EmployeeShortName _
                                                                                                          = Employee.EmployeeShortName,
                                                                                                      .EmployeeShortNameAlternate _
                                                                                                          =
                                                                                                          Employee.EmployeeShortNameAlternate,
                                                                                                      .EmployeeStandardName _
                                                                                                          =
                                                                                                          Employee.EmployeeStandardName,
                                                                                                      .EmployeeStandardNameAlternate _
                                                                                                          =
                                                                                                          Employee.
                                                                                                              EmployeeStandardNameAlternate,
                                                                                                      .EmployeeFullName _
                                                                                                          = Employee.EmployeeFullName,
                                                                                                      .EmployeeFullNameAlternate _
                                                                                                          =
                                                                                                          Employee.EmployeeFullNameAlternate,
                                                                                                      .EmployeeName1 _
                                                                                                          = Employee.EmployeeName1,
                                                                                                      .EmployeeName1Alternate _
                                                                                                          =
                                                                                                          Employee.EmployeeName1Alternate,
                                                                                                      .EmployeeName2 _
                                                                                                          = Employee.EmployeeName2,
                                                                                                      .EmployeeName2Alternate _
                                                                                                          =
                                                                                                          Employee.EmployeeName2Alternate,
                                                                                                      .EmployeeName3 _
                                                                                                          = Employee.EmployeeName3,
                                                                                                      .EmployeeName3Alternate _
                                                                                                          =
                                                                                                          Employee.EmployeeName3Alternate,
                                                                                                      .EmployeeName4 _
                                                                                                          = Employee.EmployeeName4,
                                                                                                      .EmployeeName4Alternate _
                                                                                                          =
                                                                                                          Employee.EmployeeName4Alternate,
                                                                                                      .EmployeePassportOrNationalNumber _
                                                                                                          =
                                                                                                          If(Employee.Foreigner,
                                                                                                             Nothing,
                                                                                                             Employee.
                                                                                                                 NationalNumber),
                                                                                                      .EmployeeNationalityNameAlternate _
                                                                                                          =
                                                                                                          Employee.Country.
                                                                                                              NationalityNameAlternate,
                                                                                                      .EmployeeNationalityName _
                                                                                                          =
                                                                                                          Employee.Country.
                                                                                                              NationalityName,
                                                                                                      .EmployeeStartDate = Employee.StartDate,
                                                                                                      .EmployeeTerminationDate _
                                                                                                          =
                                                                                                          If(
                                                                                                              Employee.
                                                                                                                  EmployeeStateCode =
                                                                                                              "T" And
                                                                                                              Employee.
                                                                                                                  TerminationDate.
                                                                                                                  HasValue,
                                                                                                              Employee.
                                                                                                                  TerminationDate,
                                                                                                              New Date),
                                                                                                      .EmployeeMaritalStatusNameAlternate _
                                                                                                          =
                                                                                                          If(
                                                                                                              Employee.
                                                                                                                  GenderCode =
                                                                                                              "M",
                                                                                                              Employee.
                                                                                                                  MaritalState.
                                                                                                                  MaritalStateNameAlternateM,
                                                                                                              Employee.
                                                                                                                  MaritalState.
                                                                                                                  MaritalStateNameAlternateF),
                                                                                                      .EmployeeMaritalStatusName _
                                                                                                          =
                                                                                                          If(
                                                                                                              Employee.
                                                                                                                  GenderCode =
                                                                                                              "M",
                                                                                                              Employee.
                                                                                                                  MaritalState.
                                                                                                                  MaritalStateNameM,
                                                                                                              Employee.
                                                                                                                  MaritalState.
                                                                                                                  MaritalStateNameF),
                                                                                                      .EmployeeAddress _
                                                                                                          =
                                                                                                          Employee.Address,
                                                                                                      .EmployeeAddressAlternate _
                                                                                                          =
                                                                                                          Employee.
                                                                                                              AddressAlternate
                                                                                                     })

        End Function

        ''' <summary>
        ''' Builds the final report rows. Every source is materialised with ToList first, so all
        ''' joins and defaults below run in memory rather than in SQL.
        ''' </summary>
        Private Function GetAR3DataSource() As List(Of Business.Reports.Views.Custom.Payroll.AR3)
            ' Rebuilds the same pay month list that GetDataSource built, so this method can be
            ' called on its own.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' Payroll rows are inner joined to employees and to the property. A payroll row with
            ' no matching employee or property row is dropped from the report. Employees are
            ' matched on EmployeeNumber alone; GetEmployees is limited to one cluster and
            ' property, which keeps employee numbers apart.
            Dim MonthlyPayrollDataSource = (From Payroll In GetAR3Payroll().ToList
                                            Join Employee In GetEmployees().ToList On Payroll.EmployeeNumber Equals Employee.EmployeeNumber
                                            Join CurrentProperty In GetPopertyView().ToList On Payroll.PropertyCode Equals CurrentProperty.PropertyCode
                                            Group Join Allowance In GetAR3Allowances().ToList On Payroll.EmployeeNumber Equals Allowance.EmployeeNumber And Payroll.Year Equals Allowance.Year Into AllowanceGroup =
                    Group
                                            Group Join Deduction In GetAR3Deductions().ToList On Payroll.EmployeeNumber Equals Deduction.EmployeeNumber And Payroll.Year Equals Deduction.Year Into DeductionGroup =
                    Group
                                            Group Join Loan In GetYTDLoanDeductions().ToList On Payroll.EmployeeNumber Equals Loan.EmployeeNumber And Payroll.Year Equals Loan.Year Into LoanGroup =
                    Group
                                            Group Join Dependant In GetAR3EmployeeDependant().ToList On Payroll.EmployeeNumber Equals Dependant.EmployeeNumber Into DependantGroup =
                    Group
                                            From Dependant In DependantGroup.DefaultIfEmpty()
                                            From Loan In LoanGroup.DefaultIfEmpty()
                                            From Deduction In DeductionGroup.DefaultIfEmpty()
                                            From Allowance In AllowanceGroup.DefaultIfEmpty()
                                            Select New Business.Reports.Views.Custom.Payroll.AR3 With {.PropertyName = CurrentProperty.PropertyName,
                                                                                                       .PropertyNameAlternate = CurrentProperty.PropertyNameAlternate,
                                                                                                       .PropertyAddress = CurrentProperty.PropertyAddress,
                                                                                                       .PropertyAddressAlternate = CurrentProperty.PropertyAddressAlternate,
                                                                                                       .PropertyIncomeTaxNumber = CurrentProperty.PropertyIncomeTaxNumber,
                                                                                                       .PropertyPhone = CurrentProperty.PropertyPhone,
                                                                                                       .PropertyPOBox = CurrentProperty.PropertyPOBox,
                                                                                                       .SocialSecurityPropertyName = CurrentProperty.SocialSecurityPropertyName,
                                                                                                       .Year = Payroll.Year,
                                                                                                       .YearAsInteger = CType(Payroll.Year, Integer),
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
                                                                                                       .EmployeeName1 = Employee.EmployeeName1,
                                                                                                       .EmployeeName1Alternate = Employee.EmployeeName1Alternate,
                                                                                                       .EmployeeName2 = Employee.EmployeeName2,
                                                                                                       .EmployeeName2Alternate = Employee.EmployeeName2Alternate,
                                                                                                       .EmployeeName3 = Employee.EmployeeName3,
                                                                                                       .EmployeeName3Alternate = Employee.EmployeeName3Alternate,
                                                                                                       .EmployeeName4 = Employee.EmployeeName4,
                                                                                                       .EmployeeName4Alternate = Employee.EmployeeName4Alternate,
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
                                                                                                       .Students = If(Dependant IsNot Nothing, Dependant.Students, 0),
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
                                                                                                      }).ToList

            ' Rows multiply across the joins. Each payroll row pairs with every matching employee
            ' and property row, then with every element of the dependant, loan, deduction and
            ' allowance groups. DefaultIfEmpty puts one Nothing into an empty group, which keeps
            ' the row and makes the zero defaults apply. Example: one payroll row with two loan
            ' rows, one allowance row, no deduction row and one dependant row gives two report
            ' rows. Both show the same allowances, each shows its own loan amount, and every
            ' deduction column is 0. Keys are compared in memory with exact, case-sensitive String
            ' equality.
            Return MonthlyPayrollDataSource
        End Function

#End Region

#Region "Data Source Class"

#Region "AR3Payroll"

        ''' <summary>
        ''' One row of yearly payroll totals per employee, which drives the final join. Only rows in
        ''' this list can produce report rows. Year is text and is matched as text against the
        ''' allowance, deduction and loan rows.
        ''' </summary>
        Class AR3Payroll

            Property ClusterCode As String
            ''' <summary>
            ''' Matched against PropertyView.PropertyCode in GetAR3DataSource. GetPopertyView
            ''' returns only the current property, so a payroll row carrying any other property code
            ''' finds no header row and drops out of the report.
            ''' </summary>
            Property PropertyCode As String
            ''' <summary>
            ''' Key of every join in GetAR3DataSource. Employees, allowances, deductions, loans and
            ''' dependants are all matched on it, with Year added for the three amount views.
            ''' Matching is exact string equality, because the joins run in memory after ToList.
            ''' </summary>
            Property EmployeeNumber As String
            ''' <summary>
            ''' Copied unchanged into the report row. Unlike the allowance and deduction columns it
            ''' needs no zero default, because a report row exists only where a payroll row does.
            ''' </summary>
            Property EmployeeTotalBasicSalary As Double
            ''' <summary>
            ''' Copied unchanged into EmployeeTotalHouseRent. The report reads house rent from the
            ''' payroll row, and AR3AllowancesView has no house rent column to add to it.
            ''' </summary>
            Property EmployeeTotalHouseRent As Double
            ''' <summary>
            ''' Copied into EmployeeTotalIncomeTax. It is a separate figure from
            ''' EmployeeReturnIncomeTaxAllowance, which comes from AR3AllowancesView and is 0 when
            ''' that view has no matching row.
            ''' </summary>
            Property EmployeeTotalIncomeTax As Double
            ''' <summary>
            ''' Copied as it stands into EmployeeHouseLoanInterest. It is not combined with the
            ''' YTDLoansView amount, which fills EmployeeLoanDeductions on its own.
            ''' </summary>
            Property EmployeeHouseLoanInterest As Double
            ''' <summary>
            ''' Integer, unlike the Double amounts, and copied into EmployeeTotalMonth without
            ''' conversion.
            ''' </summary>
            Property EmployeeTotalMonth As Integer
            ''' <summary>
            ''' Kept as String because the other views hold Year as String too. Joins on year
            ''' compare these strings exactly, and only the report row converts it to Integer.
            ''' </summary>
            Property Year As String

        End Class

#End Region

#Region "AllowanceView"

        ''' <summary>
        ''' Year-to-date allowance totals for one employee and year. When an employee has no row
        ''' here, every allowance column in the report is 0.
        ''' </summary>
        Public Class AR3AllowancesView
            Property ClusterCode As String
            Property PropertyCode As String
            ''' <summary>
            ''' Matched together with Year against the payroll row; cluster and property play no
            ''' part in this match. If the allowance source held two rows for the same employee and
            ''' year under two property codes, the payroll row would appear once for each.
            ''' </summary>
            Property EmployeeNumber As String
            ''' <summary>
            ''' Copied into the report column of the same name. GetAR3DataSource copies each
            ''' allowance column on its own and never recomputes one from the others.
            ''' </summary>
            Property EmployeeTotalKindAllowances As Double
            ''' <summary>
            ''' Kept apart from EmployeeTotalKindAllowances and copied into its own report column.
            ''' GetAR3DataSource never adds the two together.
            ''' </summary>
            Property EmployeeTotalInKindAllowances As Double
            ''' <summary>
            ''' Copied into EmployeeBounsAllowance on the report row under the same spelling. A
            ''' missing allowance row gives 0 through the Allowance IsNot Nothing test.
            ''' </summary>
            Property EmployeeBounsAllowance As Double
            Property EmployeeTaxOnTaxAllowance As Double
            Property EmployeeOverTimeAllowance As Double
            Property EmployeeServiceChargeAllowance As Double
            Property EmployeeMealAllowance As Double
            ''' <summary>
            ''' Declared in a different position here than in the report projection. That has no
            ''' effect, because the object initializer assigns every property by name.
            ''' </summary>
            Property EmployeeReturnSocialSecurityAllowance As Double
            Property EmployeeTransportationAllowance As Double
            ''' <summary>
            ''' Copied into EmployeeReturnIncomeTaxAllowance. It sits next to, but is never netted
            ''' against, EmployeeTotalIncomeTax from the payroll row.
            ''' </summary>
            Property EmployeeReturnIncomeTaxAllowance As Double
            Property EmployeeBasicSalaryDifferanceAllowance As Double
            ''' <summary>
            ''' Part of the allowance join key with EmployeeNumber. Both this and AR3Payroll.Year
            ''' must use the same text for a year, or the allowance row is skipped and the columns
            ''' fall back to 0.
            ''' </summary>
            Property Year As String

        End Class

#End Region

#Region "Deduction Views"

        ' Total Deductions Class
        Public Class YTDDeductionsView
            ''' <summary>
            ''' First of the four grouping keys in GetAR3Deductions. Lines that differ only here
            ''' land in separate groups and so produce separate AR3DeductionsView rows.
            ''' </summary>
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            ''' <summary>
            ''' Grouping key in GetAR3Deductions. It is also the value that later pairs the summed
            ''' row with the payroll row.
            ''' </summary>
            Public Property EmployeeNumber As String
            ''' <summary>
            ''' Part of the grouping key. Lines of one employee in two years give two summed rows,
            ''' and each joins only to the payroll row of the same year.
            ''' </summary>
            Public Property Year As String
            ''' <summary>
            ''' Neither a grouping key nor tested by any sum. Lines with different codes but the
            ''' same DeductionKey therefore add into one column.
            ''' </summary>
            Public Property DeductionCode As String
            ''' <summary>
            ''' Chooses the column a line adds to: ADV, CLD, MDI, BSD or SSD. A line whose key is
            ''' Nothing or any other text still adds its Amount to EmployeeTotalDeductions.
            ''' </summary>
            Public Property DeductionKey As String
            ''' <summary>
            ''' Summed as it stands, so a negative amount lowers both its key column and the total.
            ''' Sums are Double, so cents can carry the usual binary rounding.
            ''' </summary>
            Public Property Amount As Double
        End Class
        ''' <summary>
        ''' Year-to-date loan deductions per employee and year. Amount goes straight into
        ''' EmployeeLoanDeductions. More than one row for the same employee and year repeats the
        ''' report row once per loan row.
        ''' </summary>
        Public Class YTDLoansView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            ''' <summary>
            ''' Join key with Year against the payroll row. Cluster and property are not compared,
            ''' so only these two fields decide which loan rows a payroll row picks up.
            ''' </summary>
            Public Property EmployeeNumber As String
            Public Property Year As String
            Public Property DeductionCode As String
            ''' <summary>
            ''' Copied into EmployeeLoanDeductions, or 0 when no loan row matches. It is separate
            ''' from EmployeeBankLoanDeductions, which comes from the CLD key. GetAR3DataSource adds
            ''' neither of them into EmployeeTotalDeductions.
            ''' </summary>
            Public Property Amount As Double
        End Class
        ''' <summary>
        ''' The summed deduction columns for one employee and year, as produced by GetAR3Deductions.
        ''' When an employee has no row here, every deduction column in the report is 0.
        ''' </summary>
        Public Class AR3DeductionsView
            ''' <summary>
            ''' Taken from the GetAR3Deductions grouping key, like PropertyCode, EmployeeNumber and
            ''' Year.
            ''' </summary>
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            ''' <summary>
            ''' Join key with Year. GetAR3Deductions also groups by cluster and property, so one
            ''' employee and year can give two rows here when cluster or property differ. Each of
            ''' those rows would repeat the payroll row.
            ''' </summary>
            Public Property EmployeeNumber As String
            ''' <summary>
            ''' Sum of every line in the group, whatever its key. Subtracting the five key columns
            ''' leaves the amount on other keys. Example: ADV 100, SSD 30 and XYZ 20 give a total of
            ''' 150 against 130 in the key columns.
            ''' </summary>
            Public Property EmployeeTotalDeductions As Double
            ''' <summary>
            ''' Sum of the lines whose DeductionKey is SSD.
            ''' </summary>
            Public Property EmployeeSocialSecurityDeduction As Double
            ''' <summary>
            ''' Sum of the lines whose DeductionKey is ADV.
            ''' </summary>
            Public Property EmployeeAdvanceDeduction As Double
            ''' <summary>
            ''' Sum of the lines whose DeductionKey is CLD. It is unrelated to
            ''' EmployeeLoanDeductions, which comes from YTDLoansView.
            ''' </summary>
            Public Property EmployeeBankLoanDeductions As Double
            ''' <summary>
            ''' Sum of the lines whose DeductionKey is BSD.
            ''' </summary>
            Public Property EmployeeSalaryDifferanceDeduction As Double
            ''' <summary>
            ''' Sum of the lines whose DeductionKey is MDI.
            ''' </summary>
            Public Property EmployeeMedicalInsuranceDeduction As Double
            ''' <summary>
            ''' Copied from the grouping key, so it holds the same text as the deduction lines'
            ''' Year. It is then matched exactly against AR3Payroll.Year.
            ''' </summary>
            Public Property Year As String

        End Class

#End Region

#Region "AR3EmployeeDependantView"
        ''' <summary>
        ''' Dependant counts per employee, shared by all of that employee's year rows. When an
        ''' employee has no dependants, all four counts are 0 in the report.
        ''' </summary>
        Public Class AR3EmployeeDependantView
            Property ClusterCode As String
            Property PropertyCode As String
            ''' <summary>
            ''' The only key the dependant join uses. Neither year nor property takes part in that
            ''' match in GetAR3DataSource.
            ''' </summary>
            Property EmployeeNumber As String
            Property TotalChildren As Integer
            Property TotalParents As Integer
            Property TotalOtherDependats As Integer
            ''' <summary>
            ''' Counted by the Student flag alone. It overlaps the three type counts rather than
            ''' adding to them, so it should not be summed with them.
            ''' </summary>
            Property Students As Integer
        End Class
#End Region

#Region "Property View"
        ''' <summary>
        ''' Header fields of one property, repeated on every report row. ClusterCode and
        ''' PropertyCode are filled but are not copied to the report row.
        ''' </summary>
        Public Class PropertyView
            Public Property ClusterCode As String
            ''' <summary>
            ''' Join key against AR3Payroll.PropertyCode. GetPopertyView filters on the current
            ''' property code, so every row it returns carries that same value.
            ''' </summary>
            Public Property PropertyCode As String
            ''' <summary>
            ''' Read from the property's PropertyPreference rather than from the property itself,
            ''' then copied unchanged into the report row.
            ''' </summary>
            Public Property AlternateLanguageCode As String
            ''' <summary>
            ''' CurrencyDecimals of the currency of the property's country. It always matches the
            ''' decimal count in LocalCurrencyFormat, because both are read from the same field in
            ''' one projection.
            ''' </summary>
            Public Property LocalCurrencyDecimals As Integer
            ''' <summary>
            ''' Number format string with as many zero decimal places as the property country's
            ''' currency, e.g. "#,##0.00" for 2 decimals.
            ''' </summary>
            Public Property LocalCurrencyFormat As String
            ''' <summary>
            ''' Copied unchanged into SocialSecurityPropertyName on the report row.
            ''' </summary>
            Public Property SocialSecurityPropertyName As String


            ''' <summary>
            ''' This and the property fields below are copied one for one into report fields of the
            ''' same name. They are identical on every row, because all rows join to the single
            ''' property header.
            ''' </summary>
            Public Property PropertyName As String
            Public Property PropertyNameAlternate As String
            ''' <summary>
            ''' Property-level tax number; the employee's own number travels in
            ''' EmployeeView.EmployeeIncomeTaxNumber.
            ''' </summary>
            Public Property PropertyIncomeTaxNumber As String
            Public Property PropertyAddress As String
            Public Property PropertyAddressAlternate As String
            Public Property PropertyPOBox As String
            Public Property PropertyPhone As String
        End Class

#End Region

#Region "EmployeeView"
        ''' <summary>
        ''' Flat employee fields for the report. ClusterCode, PropertyCode, EmployeeNumber and the
        ''' short, standard and full names set in GetEmployees come from EmployeeBase.
        ''' </summary>
        Public Class EmployeeView
            Inherits Business.Reports.Views.BuiltIn.General.EmployeeBase

            ''' <summary>
            ''' Filled from Employee.EmployeeName1 through EmployeeName4 and copied one for one into
            ''' the report row. The Alternate variants below follow the same path.
            ''' </summary>
            Property EmployeeName1 As String
            Property EmployeeName2 As String
            Property EmployeeName3 As String
            Property EmployeeName4 As String
            Property EmployeeName1Alternate As String
            Property EmployeeName2Alternate As String
            Property EmployeeName3Alternate As String
            Property EmployeeName4Alternate As String
            ''' <summary>
            ''' Copied from Employee.StartDate. Unlike the termination date it has no fallback in
            ''' GetEmployees.
            ''' </summary>
            Property EmployeeStartDate As Date
            ''' <summary>
            ''' Not nullable, so an employee who is not terminated, or has no termination date,
            ''' carries New Date (01/01/0001).
            ''' </summary>
            Property EmployeeTerminationDate As Date
            ''' <summary>
            ''' Read from Employee.IncomeTaxNumber and copied unchanged to EmployeeIncomeTaxNumber
            ''' on the report row.
            ''' </summary>
            Property EmployeeIncomeTaxNumber As String
            ''' <summary>
            ''' Holds Nothing for foreigners; for everyone else it holds the national number.
            ''' </summary>
            Property EmployeePassportOrNationalNumber As String
            ''' <summary>
            ''' Taken from the employee's Country record, as NationalityName, rather than from a
            ''' field on the employee.
            ''' </summary>
            Property EmployeeNationalityName As String
            ''' <summary>
            ''' Copied into the report field EmployeeNationalityNameAlternatee, spelled as it stands
            ''' there.
            ''' </summary>
            Property EmployeeNationalityNameAlternate As String
            ''' <summary>
            ''' The raw MaritalStateCode. The report carries both this code and the gender-chosen
            ''' name.
            ''' </summary>
            Property EmployeeMaritalStatusCode As String
            ''' <summary>
            ''' Chosen in GetEmployees from MaritalState by gender, so two employees with the same
            ''' code can show different names.
            ''' </summary>
            Property EmployeeMaritalStatusName As String
            Property EmployeeMaritalStatusNameAlternate As String
            Property EmployeeNationalNumber As String
            ''' <summary>
            ''' From Employee.Address, copied unchanged to the report row. The Alternate field below
            ''' comes from AddressAlternate in the same way.
            ''' </summary>
            Property EmployeeAddress As String
            Property EmployeeAddressAlternate As String

        End Class
#End Region

#End Region

    End Class

End Namespace
