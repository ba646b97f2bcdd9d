Namespace Bayan.Business.Reports

Partial Public Class AR1Report

    ''' <summary>
    ''' The annual income tax statement (AR1): one row per employee of the report's filter who was paid in
    ''' the year of the report's pay month (the year's months up to it), with the year's basic salary, gross
    ''' salary, income tax, paid months and allowance totals (cash, and cash with in-kind benefits), and the
    ''' property's header details. Rows come ordered by employee number.
    ''' </summary>
    Private Function GetAR1DS() As List(Of ReportViews.AR1View)
        ' Called before ConsideredPayrollMonths is read, so the queries below work on the month
        ' list this call prepares for the by-pay-month period.
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        ' Every total below, from payrolls and from allowances, covers exactly these months.
        Dim Months = ConsideredPayrollMonths
        ' The filter's employee numbers narrow all three sources: payrolls, allowances and
        ' employee rows. An employee outside the filter gets no row even if paid.
        Dim Employees = GetFilterView().Select(Function(F) F.EmployeeNumber).ToList()

        ' Payrolls are fetched for the whole property and narrowed to the filter's employees in
        ' memory after ToList. Grouping by employee alone folds every considered month into one
        ' total, and a missing amount counts as zero while its month still counts. Basic salaries
        ' of 1,000, 1,000 and none give 2,000 with EmployeeTotalMonth 3.
        Dim Payrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, Months).ToList().
            Where(Function(P) Employees.Contains(P.EmployeeNumber)).
            GroupBy(Function(P) P.EmployeeNumber).
            Select(Function(G) New MonthlyPayrollView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = G.Key,
                                                           .EmployeeTotalBasicSalary = G.Sum(Function(x) If(x.BasicSalary, 0)),
                                                           .EmployeeGrossSalary = G.Sum(Function(x) If(x.GrossSalary, 0)),
                                                           .EmployeeTotalIncomeTax = G.Sum(Function(x) If(x.IncomeTax, 0)),
                                                           .EmployeeTotalMonth = G.Count()}).ToList()
        ' AllowanceTotals yields rows per employee and year, with cash in Amount and in-kind in
        ' Amount2. Regrouping by employee merges the years, and the second total adds both kinds.
        ' Cash 300 and in-kind 100 give 300 and 400; the Double sums become Decimal here.
        Dim Allowances = AR3Data.AllowanceTotals(DataContext, ClusterCode, PropertyCode, Months, Employees).
            GroupBy(Function(R) R.EmployeeNumber).
            Select(Function(G) New AllowancesView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = G.Key,
                                                       .EmployeeTotalAllowances = CDec(G.Sum(Function(x) x.Amount)),
                                                       .EmployeeTotalBenifitAndAllowances = CDec(G.Sum(Function(x) x.Amount + x.Amount2))}).ToList()

        ' All properties of the cluster are loaded and the wanted one is picked in memory. A
        ' missing preference gives no alternate language, and a missing country or currency gives
        ' zero decimals. The alternate property name is used only when alternate names are on and
        ' that name is not empty.
        Dim CurrentProperty = (From P In ST.GetProperties(ClusterCode).ToList() Where P.PropertyCode = PropertyCode
                               Select New PropertyView With {.ClusterCode = P.ClusterCode, .PropertyCode = P.PropertyCode,
                                                             .AlternateLanguageCode = If(P.PropertyPreference Is Nothing, Nothing, P.PropertyPreference.AlternateLanguageCode),
                                                             .LocalCurrencyDecimals = If(P.Country Is Nothing OrElse P.Country.Currency Is Nothing, 0, P.Country.Currency.CurrencyDecimals),
                                                             .SocialSecurityPropertyName = P.SocialSecurityPropertyName,
                                                             .PropertyName = If(DisplayAlternateNames AndAlso Not String.IsNullOrEmpty(P.PropertyNameAlternate), P.PropertyNameAlternate, P.PropertyName),
                                                             .PropertyIncomeTaxNumber = P.PropertyIncomeTaxNumber,
                                                             .PropertyAddress = P.PropertyAddress,
                                                             .PropertyPOBox = P.PropertyPOBox,
                                                             .PropertyPhone = P.PropertyPhone}).FirstOrDefault()
        ' When the property is not found, a view holding only the codes is used, so the header
        ' reads below do not fail. Its other header fields stay empty and its decimals stay zero.
        If CurrentProperty Is Nothing Then CurrentProperty = New PropertyView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode}
        ' The decimal count sets how many zeros follow the point: 2 gives "#,##0.00" and 3 gives
        ' "#,##0.000".
        CurrentProperty.LocalCurrencyFormat = "#,##0." & New String("0"c, CurrentProperty.LocalCurrencyDecimals)

        ' Employees of the property are loaded and kept only when they are in the filter.
        ' Foreigners get no passport-or-national number and others get their national number; an
        ' employee without a country gets no nationality name.
        Dim EmployeeRows = (From E In DataContext.Set(Of Entities.Employee)().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).ToList()
                            Where Employees.Contains(E.EmployeeNumber)
                            Select New EmployeeView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                                                          .EmployeeName = If(DisplayAlternateNames AndAlso Not String.IsNullOrEmpty(E.EmployeeFullNameAlternate), E.EmployeeFullNameAlternate, E.EmployeeFullName),
                                                          .EmployeeIncomeTaxNumber = E.IncomeTaxNumber,
                                                          .EmployeeNationalNumber = E.NationalNumber,
                                                          .EmployeePassportOrNationalNumber = If(E.Foreigner, Nothing, E.NationalNumber),
                                                          .EmployeeNationalityName = If(E.Country Is Nothing, Nothing, E.Country.NationalityName),
                                                          .EmployeeMaritalStatusCode = E.MaritalStateCode}).ToList()

        ' The year is the last four characters of the report's pay month; an empty or missing pay
        ' month gives no year.
        Dim Year = If(String.IsNullOrEmpty(PayMonth), Nothing, PayMonth.Substring(PayMonth.Length - 4))
        ' The inner join drops any payroll total whose employee has no employee row. The group
        ' join with DefaultIfEmpty keeps employees with no allowance lines, and their two
        ' allowance totals become zero. Every row repeats the same property header values.
        Return (From Payroll In Payrolls
                Join Employee In EmployeeRows On Payroll.EmployeeNumber Equals Employee.EmployeeNumber
                Group Join Allowance In Allowances On Payroll.EmployeeNumber Equals Allowance.EmployeeNumber Into AllowanceGroup = Group
                From Allowance In AllowanceGroup.DefaultIfEmpty()
                Order By Payroll.EmployeeNumber
                Select New ReportViews.AR1View With {
                    .Year = Year,
                    .LocalCurrencyDecimals = CurrentProperty.LocalCurrencyDecimals,
                    .LocalCurrencyFormat = CurrentProperty.LocalCurrencyFormat,
                    .SocialSecurityPropertyName = CurrentProperty.SocialSecurityPropertyName,
                    .PropertyName = CurrentProperty.PropertyName,
                    .PropertyIncomeTaxNumber = CurrentProperty.PropertyIncomeTaxNumber,
                    .PropertyAddress = CurrentProperty.PropertyAddress,
                    .PropertyPOBox = CurrentProperty.PropertyPOBox,
                    .PropertyPhone = CurrentProperty.PropertyPhone,
                    .EmployeeNumber = Employee.EmployeeNumber,
                    .EmployeeName = Employee.EmployeeName,
                    .EmployeeIncomeTaxNumber = Employee.EmployeeIncomeTaxNumber,
                    .EmployeePassportOrNationalNumber = Employee.EmployeePassportOrNationalNumber,
                    .EmployeeNationalityName = Employee.EmployeeNationalityName,
                    .EmployeeMaritalStatusCode = Employee.EmployeeMaritalStatusCode,
                    .EmployeeTotalBasicSalary = Payroll.EmployeeTotalBasicSalary,
                    .EmployeeGrossSalary = Payroll.EmployeeGrossSalary,
                    .EmployeeTotalIncomeTax = Payroll.EmployeeTotalIncomeTax,
                    .EmployeeTotalMonth = Payroll.EmployeeTotalMonth,
                    .EmployeeTotalAllowances = If(Allowance Is Nothing, 0D, Allowance.EmployeeTotalAllowances),
                    .EmployeeTotalBenifitAndAllowances = If(Allowance Is Nothing, 0D, Allowance.EmployeeTotalBenifitAndAllowances)}).ToList()
    End Function

End Class

End Namespace
