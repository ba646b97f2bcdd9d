' Data methods of the Daltedex social security and vacation cost reports:
' each reads the report's rows from the payroll records of the employees in the filter.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class SocialSecuritySubscriptionFormReport
    ''' <summary>
    ''' The social security subscription forms of the pay month: one row per social security member
    ''' paid in the month (with the status New, only those enrolled within the month), with the names in
    ''' four parts, numbers, nationality, gender, occupation, latest degree, address, birth and
    ''' enrollment dates split into day, month and year, and the social security and gross salary.
    ''' </summary>
    Private Function GetSSSubscriptionFormDS() As List(Of SSSubscriptionFormView)
        Dim Month = PayMonth
        ' The month's row gives the start and end dates for the New status check below; with no
        ' row and OnlyNew set, every member is skipped.
        Dim MonthRow = DataContext.Set(Of PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.PayMonth = Month)
        ' OnlyNew holds only when some other option has a value and the selected Status values
        ' include NewStutus; otherwise every member paid in the month is listed, whatever their
        ' enrollment date.
        Dim OnlyNew = FilterCriteiraObj.OtherOptionsSelectionList.Any(Function(O) O IsNot Nothing AndAlso O.Value IsNot Nothing) AndAlso
                      Helper.GetSelectedOtherOptionValue(Of Status)(FilterCriteiraObj).Contains(Status.NewStutus)
        ' The property row and the lookups below are read once into memory, so the loop over the
        ' payroll rows searches lists and does not query per employee.
        Dim PropertyRow = DataContext.Set(Of [Property])().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
        Dim Countries = DataContext.Set(Of Country)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Genders = DataContext.Set(Of Gender)().Where(Function(G) G.ClusterCode = ClusterCode).ToList()
        Dim Occupations = DataContext.Set(Of Occupation)().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode).ToList()
        ' Degree is included so that the degree name of an employee's latest degree can be read
        ' without another query.
        Dim Degrees = DataContext.Set(Of EmployeeDegree)().Include("Degree").Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode).ToList()
        ' One local currency gives the format and decimals of every row, while each row's
        ' CurrencyCode comes from its own payroll row.
        Dim Currency = Helper.GetLocalCurrency(DataContext, ClusterCode, PropertyCode)
        ' A payroll row is kept only if its employee number is among the employees this filter
        ' view returns.
        Dim Filter = GetFilterEmployeeTypesView().ToList()
        ' Employee is included because the membership flag and all personal fields of the form are
        ' read from it.
        Dim Payrolls = DataContext.Set(Of MonthlyPayroll)().Include("Employee").Where(Function(MP) MP.ClusterCode = ClusterCode AndAlso MP.PropertyCode = PropertyCode AndAlso MP.PayMonth = Month).ToList()
        Dim Rows As New List(Of SSSubscriptionFormView)
        ' Payroll rows with no employee, non-members and employees outside the filter are skipped,
        ' and the rest are ordered by employee number.
        For Each P In Payrolls.Where(Function(X) X.Employee IsNot Nothing AndAlso X.Employee.SSMember AndAlso Filter.Any(Function(F) F.EmployeeNumber = X.EmployeeNumber)).OrderBy(Function(X) X.EmployeeNumber)
            Dim E = P.Employee
            ' The payroll row's enrollment date takes precedence, and the employee's own date is
            ' used only when the payroll's is empty.
            Dim Enrolled = If(P.SSEnrollmentDate, E.SSEnrollmentDate)
            ' The bounds are inclusive: for a month running from the 1st to the 31st, an
            ' enrollment on the 15th is kept, while one on the last day of the month before is
            ' dropped, as is a missing date.
            If OnlyNew AndAlso Not (MonthRow IsNot Nothing AndAlso Enrolled.HasValue AndAlso Enrolled.Value >= MonthRow.StartDate AndAlso Enrolled.Value <= MonthRow.EndDate) Then Continue For
            Dim Country = Countries.FirstOrDefault(Function(C) C.CountryCode = E.NationalityCode)
            Dim Gender = Genders.FirstOrDefault(Function(G) G.GenderCode = E.GenderCode)
            Dim Occupation = Occupations.FirstOrDefault(Function(O) O.OccupationCode = E.OccupationCode)
            ' The latest degree is the one with the highest DegreeYear; with no degree, or a
            ' degree row without its Degree, DegreeName stays Nothing.
            Dim Degree = Degrees.Where(Function(D) D.EmployeeNumber = E.EmployeeNumber).OrderByDescending(Function(D) D.DegreeYear).FirstOrDefault()
            ' With no enrollment date, its day, month and year parts are set to 0.
            Rows.Add(New SSSubscriptionFormView With {
                .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                .EmployeeName1 = If(DisplayAlternateNames, E.EmployeeName1Alternate, E.EmployeeName1), .EmployeeName2 = If(DisplayAlternateNames, E.EmployeeName2Alternate, E.EmployeeName2),
                .EmployeeName3 = If(DisplayAlternateNames, E.EmployeeName3Alternate, E.EmployeeName3), .EmployeeName4 = If(DisplayAlternateNames, E.EmployeeName4Alternate, E.EmployeeName4),
                .SSEmployerNumber = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityPropertyNumber), .SSNumber = E.SSNumber, .NationalNumber = E.NationalNumber,
                .NationalityCode = E.NationalityCode, .SystemNationalityCode = E.NationalityCode,
                .NationalityName = If(Country Is Nothing, Nothing, If(DisplayAlternateNames, Country.NationalityNameAlternate, Country.NationalityName)),
                .GenderCode = E.GenderCode, .GenderName = If(Gender Is Nothing, Nothing, If(DisplayAlternateNames, Gender.GenderNameAlternate, Gender.GenderName)),
                .CurrencyCode = P.CurrencyCode, .CurrencyFormat = Currency.CurrencyFormat, .CurrencyDecimal = Currency.CurrencyDecimals,
                .SSSalary = If(P.SSSalary, 0D), .GrossSalary = If(P.GrossSalary, 0D), .SSEnrollmentDate = Enrolled,
                .SSPropertyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityPropertyName),
                .SSCompanyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityCompanyName),
                .SSLiaisonName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityLiaisonName),
                .Foreigner = E.Foreigner, .StartDate = E.StartDate,
                .OccupationCode = E.OccupationCode, .OccupationName = If(Occupation Is Nothing, Nothing, If(DisplayAlternateNames, Occupation.OccupationNameAlternate, Occupation.OccupationName)),
                .DegreeName = If(Degree Is Nothing OrElse Degree.Degree Is Nothing, Nothing, If(DisplayAlternateNames, Degree.Degree.DegreeNameAlternate, Degree.Degree.DegreeName)),
                .City = E.City, .HomePhone = E.HomePhone, .POBOX = E.POBox, .PostalCode = E.PostalCode, .MotherName = E.MotherName,
                .BirthDate = E.BirthDate, .BirthDay = E.BirthDate.Day, .BirthMonth = E.BirthDate.Month, .BirthYear = E.BirthDate.Year,
                .SSEnrollmentDateDay = If(Enrolled.HasValue, Enrolled.Value.Day, 0), .SSEnrollmentDateMonth = If(Enrolled.HasValue, Enrolled.Value.Month, 0),
                .SSEnrollmentDateYear = If(Enrolled.HasValue, Enrolled.Value.Year, 0)})
        Next
        Return Rows
    End Function
End Class

Partial Public Class SummaryEOMVacationCostByMonthReport
    ''' <summary>
    ''' The end-of-month cost of the accrued vacation balances in each pay month of the year, one row per
    ''' employee, accrued vacation type and month: the month's closing balance in days times the day's
    ''' rate of the month's basic salary (basic salary over the month's payroll days).
    ''' </summary>
    Private Function GetSummeryEOMVacationCostByMonthView() As List(Of SummaryEOMVacationCostByMonthView)
        Dim YearText = Year.ToString()
        ' Pay months are matched on their "/year" ending, so every pay month of the report's year
        ' is read in a single query.
        Dim Suffix = "/" & YearText
        ' An empty VacationTypesArray means no type filter, and every accrued vacation type is
        ' included.
        Dim Types = VacationTypesArray
        ' VacationType supplies the accrued flag and the name, and MonthlyPayroll supplies the
        ' payroll days and basic salary used for the day's rate.
        Dim Vacations = DataContext.Set(Of MonthlyPayrollVacation)().Include("VacationType").Include("MonthlyPayroll").
            Where(Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.PayMonth.EndsWith(Suffix)).ToList()
        Dim Rows As New List(Of SummaryEOMVacationCostByMonthView)
        ' Rows come out by employee and then by the pay month text, whose leading two-digit month
        ' keeps the months of one year in order.
        For Each V In Vacations.Where(Function(X) X.VacationType IsNot Nothing AndAlso X.VacationType.Accrued AndAlso (Types.Count = 0 OrElse Types.Contains(X.VacationTypeCode))).
                                OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.PayMonth)
            Dim Employee = EmployeesInThreeLevelAdminUnits.FirstOrDefault(Function(E) E.EmployeeNumber = V.EmployeeNumber)
            ' Vacations of employees outside the report's admin units or filter are left out.
            If Employee Is Nothing Then Continue For
            Dim Row = RowFrom(Of SummaryEOMVacationCostByMonthView)(Employee)
            ' The first two characters of the pay month are its month number: "03/..." gives 3,
            ' which is written as "03" and named in the current culture.
            Dim MonthNumber = CInt(V.PayMonth.Substring(0, 2))
            ' A vacation row with no payroll row gets zero days and zero salary, and so an amount
            ' of 0.
            Dim Days = If(V.MonthlyPayroll Is Nothing, 0D, If(V.MonthlyPayroll.MonthPayrollDays, 0D))
            Dim Basic = If(V.MonthlyPayroll Is Nothing, 0D, If(V.MonthlyPayroll.BasicSalary, 0D))
            Row.VacationTypeCode = V.VacationTypeCode
            Row.VacationTypeName = If(DisplayAlternateNames, V.VacationType.VacationTypeNameAlternate, V.VacationType.VacationTypeName)
            Row.Year = YearText
            Row.MonthNumber = MonthNumber.ToString("00")
            Row.MonthName = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(MonthNumber)
            ' Closing balance times the day's rate, for example 5 days × 600 / 30 days = 100; zero
            ' payroll days give 0 rather than a division by zero.
            Row.Amount = If(Days = 0D, 0D, V.CloseBalance * Basic / Days)
            Rows.Add(Row)
        Next
        Return Rows
    End Function
End Class

End Namespace

Namespace Daltedex.Business.Reports

Partial Public Class MonthlyPaidVacationsReport
    ''' <summary>
    ''' The vacation days taken in the pay month per employee and vacation type, keyed by employee
    ''' number and type code ("000001_AL"), as GetMonthlyPayrollAllowances keys the allowances.
    ''' </summary>
    Function GetMonthlyPayrollVacationDS() As Dictionary(Of String, MonthlyPayrollVacationView)
        Dim Month = PayMonth
        ' Each key joins the employee number and vacation type code with "_", so each employee and
        ' type may appear only once in the month; a second row with the same key makes
        ' ToDictionary throw.
        Return (From PV In New Persistence.DBContext.MonthlyPayrollVacationPrst(DataContext).GetAll().
                    Where(Function(PV) PV.ClusterCode = ClusterCode AndAlso PV.PropertyCode = PropertyCode AndAlso PV.PayMonth = Month).ToList()
                Select New MonthlyPayrollVacationView With {.Key = PV.EmployeeNumber & "_" & PV.VacationTypeCode, .VacationTypeCode = PV.VacationTypeCode, .Taken = PV.Taken}).
            ToDictionary(Function(X) X.Key)
    End Function
End Class

End Namespace
