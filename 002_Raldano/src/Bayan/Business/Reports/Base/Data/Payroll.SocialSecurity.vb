Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

''' <summary>The keys of the general lexicon entries the reports read by name.</summary>
Public Module GeneralResources
    ''' <summary>
    ''' The lexicon key for the number of decimals, read by this name.
    ''' </summary>
    Public Const NumberOfDecimals As String = "NumberOfDecimals"
End Module

Partial Public MustInherit Class BayanReportBase

    ''' <summary>The month name and year of a pay month ("MM/yyyy").</summary>
    Protected Shared Function PayMonthParts(Month As String) As KeyValuePair(Of String, String)
        ' A null month is treated as empty, so the split yields one part and the method falls into
        ' the unchanged case below.
        Dim Parts = If(Month, String.Empty).Split("/"c)
        ' A value with no slash, or with more than one, comes back unchanged as the key with an
        ' empty year.
        If Parts.Length <> 2 Then Return New KeyValuePair(Of String, String)(Month, String.Empty)
        ' Val reads the leading number of the month part, so "07" gives 7 and the invariant name
        ' "July". A number outside 1 to 13 makes GetMonthName throw.
        Return New KeyValuePair(Of String, String)(Globalization.CultureInfo.InvariantCulture.DateTimeFormat.GetMonthName(CInt(Val(Parts(0)))), Parts(1))
    End Function

    ''' <summary>The social security members of the pay month's payroll, with their employee record.</summary>
    Protected Function SSMemberPayrolls(Month As String) As List(Of KeyValuePair(Of Entities.MonthlyPayroll, Entities.Employee))
        Dim Employees = GetFilteredEmployeeEntities()
        ' Pairs each payroll of the month with the filtered employee of the same number. Payrolls
        ' whose employee is outside the filter, or is not flagged SSMember, are dropped, so
        ' callers read Value without a null check.
        Return PayMonthPayrolls(Month).
            Select(Function(P) New KeyValuePair(Of Entities.MonthlyPayroll, Entities.Employee)(P, Employees.FirstOrDefault(Function(E) E.EmployeeNumber = P.EmployeeNumber))).
            Where(Function(X) X.Value IsNot Nothing AndAlso X.Value.SSMember).ToList()
    End Function

    ''' <summary>The social security share rule that applies to an employee (by nationality, else by being a foreigner), the first by rule number.</summary>
    Protected Function SSRuleOf(E As Entities.Employee, Rules As List(Of Entities.SSShareRule)) As Entities.SSShareRule
        ' A rule matches either by the employee's nationality, or, when it names no nationality,
        ' by the same foreigner flag. The lowest rule number wins among all matches: a generic
        ' rule numbered 1 beats a nationality rule numbered 2. When nothing matches, the result is
        ' Nothing.
        Return Rules.Where(Function(R) R.NationalityCode = E.NationalityCode OrElse (String.IsNullOrEmpty(R.NationalityCode) And R.Foreigner = E.Foreigner)).
            OrderBy(Function(R) R.RuleNumber).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The deductions of the considered pay months of the payroll employees (of the given states
    ''' when some are given), one row per payroll and deduction; ShowZeroColumns adds a zero row for
    ''' each deduction a payroll lacks, HideZeroRecords drops the zero rows.
    ''' </summary>
    Public Function PayrollDedutionsDS(ShowZeroColumns As Boolean, HideZeroRecords As Boolean, EmployeeStatus As List(Of String)) As List(Of PayrollReportView)
        ' When no pay months are set, they are built by pay month first. The deduction lines below
        ' are limited to these months.
        If ConsideredPayrollMonths.Count = 0 Then CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Months = ConsideredPayrollMonths
        ' A missing or empty status list keeps every payroll; otherwise only payrolls whose
        ' employee state code is in the list are kept.
        Dim Payrolls = MonthlyPayRollInThreeLevelAdminUnits.Where(Function(P) EmployeeStatus Is Nothing OrElse EmployeeStatus.Count = 0 OrElse EmployeeStatus.Contains(P.EmployeeStateCode)).ToList()
        ' All deductions of the property are loaded once; each payroll is checked against every
        ' one of them.
        Dim Deductions = DataContext.Set(Of Entities.Deduction)().Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode).ToList()
        ' The deduction lines of the considered months are loaded once and matched per payroll in
        ' memory.
        Dim Lines = DataContext.Set(Of Entities.MonthlyPayrollDeduction)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And Months.Contains(D.PayMonth)).ToList()
        Dim Rows As New List(Of PayrollReportView)
        For Each P In Payrolls
            Dim Payroll = P
            ' These are the lines of this payroll's employee and pay month only.
            Dim Own = Lines.Where(Function(D) D.EmployeeNumber = Payroll.EmployeeNumber And D.PayMonth = Payroll.PayMonth).ToList()
            For Each D In Deductions
                Dim Deduction = D
                Dim Mine = Own.Where(Function(X) X.DeductionCode = Deduction.DeductionCode).ToList()
                ' A deduction with no line for the payroll is skipped, unless ShowZeroColumns asks
                ' for a zero row. With it on, every payroll gets one row per deduction of the
                ' property.
                If Mine.Count = 0 AndAlso Not ShowZeroColumns Then Continue For
                ' Each line adds its total amount, else its deduction amount, else 0. Several
                ' lines of the same deduction add up into one row.
                Dim Amount = Mine.Sum(Function(X) If(X.TotalAmount, If(X.DeductionAmount, 0)))
                ' HideZeroRecords acts only when ShowZeroColumns is off, so with both on the zero
                ' rows stay. A deduction whose lines sum to 0 is dropped only with HideZeroRecords
                ' on and ShowZeroColumns off.
                If Amount = 0 AndAlso HideZeroRecords AndAlso Not ShowZeroColumns Then Continue For
                ' CopyEmployeeView fills the employee fields of the row from the payroll view; the
                ' pay month and calculated flag are then set from the payroll.
                Dim Row = CopyEmployeeView(Of PayrollReportView)(P)
                Row.PayMonth = P.PayMonth
                Row.Calculated = P.Calculated
                ' Every row shares the TotalDeductions record type; DetailCode and DetailName tell
                ' the deductions apart.
                Row.RecordTypeCode = PayrollReportRecordType.TotalDeductions
                Row.RecordTypeName = Lexicon.GetLexiconText(PayrollReportRecordType.TotalDeductions.ToString())
                Row.DetailCode = D.DeductionCode
                Row.DetailName = If(DisplayAlternateNames, D.DeductionNameAlternate, D.DeductionName)
                Row.Amount = Amount
                Rows.Add(Row)
            Next
        Next
        Return Rows
    End Function

    ''' <summary>
    ''' The employer's social security shares of the considered pay months, one row per payroll
    ''' and share type (detail code "SS" and the type), with the zero rules of PayrollDedutionsDS.
    ''' </summary>
    Public Function GetSSEmployerShareDedutionsDS(ShowZeroColumns As Boolean, HideZeroRecords As Boolean) As List(Of PayrollReportView)
        ' When no pay months are set, they are built by pay month first. The share details below
        ' are limited to these months.
        If ConsideredPayrollMonths.Count = 0 Then CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Months = ConsideredPayrollMonths
        ' All share types of the property are loaded; each payroll is checked against every one of
        ' them.
        Dim Types = DataContext.Set(Of Entities.SSShareType)().Where(Function(T) T.ClusterCode = ClusterCode And T.PropertyCode = PropertyCode).ToList()
        Dim Shares = DataContext.Set(Of Entities.MonthlyPayrollSSShareDetail)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And Months.Contains(S.PayMonth)).ToList()
        Dim Rows As New List(Of PayrollReportView)
        ' Unlike PayrollDedutionsDS, the payrolls here are not filtered by employee state.
        For Each P In MonthlyPayRollInThreeLevelAdminUnits
            Dim Payroll = P
            For Each T In Types
                Dim ShareType = T
                ' These are the share details of this payroll's employee, pay month and share
                ' type.
                Dim Mine = Shares.Where(Function(S) S.EmployeeNumber = Payroll.EmployeeNumber And S.PayMonth = Payroll.PayMonth And S.ShareTypeCode = ShareType.ShareTypeCode).ToList()
                ' The same zero rules as PayrollDedutionsDS apply. ShowZeroColumns gives every
                ' payroll one row per share type, and HideZeroRecords drops zero rows only while
                ' ShowZeroColumns is off.
                If Mine.Count = 0 AndAlso Not ShowZeroColumns Then Continue For
                ' Only the employer's share is summed; a missing amount counts as 0.
                Dim Amount = Mine.Sum(Function(S) If(S.EmployerShareAmount, 0))
                If Amount = 0 AndAlso HideZeroRecords AndAlso Not ShowZeroColumns Then Continue For
                Dim Row = CopyEmployeeView(Of PayrollReportView)(P)
                Row.PayMonth = P.PayMonth
                Row.Calculated = P.Calculated
                ' These rows use the TotalDeductions record type too, so they can sit beside the
                ' deduction rows in one layout.
                Row.RecordTypeCode = PayrollReportRecordType.TotalDeductions
                Row.RecordTypeName = Lexicon.GetLexiconText(PayrollReportRecordType.TotalDeductions.ToString())
                ' The "SS" prefix goes before the type code, so share type 3 gives DetailCode
                ' "SS3".
                Row.DetailCode = "SS" & T.ShareTypeCode.ToString()
                Row.DetailName = If(DisplayAlternateNames, T.ShareTypeNameAlternate, T.ShareTypeName)
                Row.Amount = Amount
                Rows.Add(Row)
            Next
        Next
        Return Rows
    End Function

End Class

Partial Public Class YTDDeductionReport

    ''' <summary>
    ''' The report's deduction for the pay month's payroll employees: the month's employee and
    ''' employer shares and, from the year's first pay month to this one, the year's shares.
    ''' </summary>
    Private Function GetYTDDeductionDS() As List(Of YTDDeductionView)
        Dim Code = DeductionCode
        ' Looks up the pay month's record to get its first date for the year-to-date span.
        Dim Month = DataContext.Set(Of Entities.PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.PayMonth = PayMonth)
        ' An unknown pay month gives an empty list rather than a failure.
        If Month Is Nothing Then Return New List(Of YTDDeductionView)
        ' January 1 of the pay month's year. Together with the month's first date, it bounds the
        ' year-to-date share lookups.
        Dim FirstDateOfYear = New Date(Month.FirstDate.Year, 1, 1)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Currencies = DataContext.Set(Of Entities.Currency)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        ' Only lines of this pay month and this deduction code are loaded.
        Dim Lines = DataContext.Set(Of Entities.MonthlyPayrollDeduction)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.PayMonth = PayMonth And D.DeductionCode = Code).ToList()
        Dim Rows As New List(Of YTDDeductionView)
        For Each P In PayMonthPayrolls(PayMonth)
            Dim Payroll = P
            ' A payroll for which PayrollEmployeeRow returns Nothing gives no row.
            Dim Row = PayrollEmployeeRow(Of YTDDeductionView)(P, Employees)
            If Row Is Nothing Then Continue For
            Dim Mine = Lines.Where(Function(D) D.EmployeeNumber = Payroll.EmployeeNumber).ToList()
            ' The month's employee share sums the calculated amounts, and the employer share sums
            ' the employer share amounts. A missing amount counts as 0.
            Row.EmployeeShare = Mine.Sum(Function(D) If(D.CalculatedAmount, 0))
            Row.EmployerShare = Mine.Sum(Function(D) If(D.EmployerShareAmount, 0))
            ' The year shares come from separate lookups per employee, given the month's first
            ' date, the year's first date and the deduction code.
            Row.YearEmployeeShare = GetYearEmployeeShare(ClusterCode, PropertyCode, P.EmployeeNumber, Month.FirstDate, FirstDateOfYear, Code)
            Row.YearEmployerShare = GetYearEmployerShare(ClusterCode, PropertyCode, P.EmployeeNumber, Month.FirstDate, FirstDateOfYear, Code)
            ' A row is dropped only when all four amounts are zero. An employee with nothing this
            ' month still appears when the year has shares.
            If Row.EmployeeShare = 0 AndAlso Row.EmployerShare = 0 AndAlso Row.YearEmployeeShare = 0 AndAlso Row.YearEmployerShare = 0 Then Continue For
            ' A month share of 40 and an employer share of 60 give a month-to-date total of 100;
            ' the year total is formed the same way.
            Row.TotalMonthToDate = Row.EmployeeShare + Row.EmployerShare
            Row.TotalYearToDate = Row.YearEmployeeShare + Row.YearEmployerShare
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = Payroll.CurrencyCode)
            ' Without a matching currency, the currency name and format stay unset.
            If Currency IsNot Nothing Then
                Row.CurrencyName = If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName)
                ' The format gets one zero per decimal place of the currency, so 3 decimals give
                ' "#,##0.000".
                Row.CurrencyFormat = "#,##0." & New String("0"c, Currency.CurrencyDecimals)
            End If
            Rows.Add(Row)
        Next
        ' The rows pass through WithNamesAndUnits before they are returned.
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class SocialSecurityMonthlySignatureReport

    ''' <summary>The social security members of the pay month with their marital state and number of children, for signing.</summary>
    Private Function GetMonthlySignaturesDS() As List(Of SSMonthlySignatureView)
        ' The property record supplies the company name; when it is missing, every row gets
        ' Nothing there.
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        Dim MaritalStates = DataContext.Set(Of Entities.MaritalState)().Where(Function(M) M.ClusterCode = ClusterCode).ToList()
        Dim Dependants = DataContext.Set(Of Entities.EmployeeDependant)().Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode).ToList()
        Dim Types = DataContext.Set(Of Entities.DependantType)().Where(Function(T) T.ClusterCode = ClusterCode).ToList()
        ' Dependant types whose relation code is "C", in any letter case. Only dependants of these
        ' types are counted as children.
        Dim ChildTypes = Types.Where(Function(T) String.Equals(T.DependantRelationCode, "C", StringComparison.OrdinalIgnoreCase)).Select(Function(T) T.DependantTypeCode).ToList()
        ' One row per social security member of the pay month. The employee always comes from the
        ' pair, since SSMemberPayrolls drops pairs without one.
        Return SSMemberPayrolls(PayMonth).Select(Function(X)
                                                     Dim E = X.Value
                                                     ' The marital name uses the M-suffixed name fields.
                                                     ' An unknown marital state leaves it Nothing.
                                                     Dim Marital = MaritalStates.FirstOrDefault(Function(M) M.MaritalStateCode = E.MaritalStateCode)
                                                     Return New SSMonthlySignatureView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                                                         .EmployeeName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName), .SSNumber = E.SSNumber,
                                                         .StartDate = E.StartDate, .PayMonth = PayMonth,
                                                         .MaritalStatusName = If(Marital Is Nothing, Nothing, If(DisplayAlternateNames, Marital.MaritalStateNameAlternateM, Marital.MaritalStateNameM)),
                                                         .SSCompanyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityCompanyName),
                                                         .ChildCount = Dependants.Where(Function(D) D.EmployeeNumber = E.EmployeeNumber And ChildTypes.Contains(D.DependantTypeCode)).Count()}
                                                 End Function).ToList()
    End Function

End Class

Partial Public Class SocialSecurityMonthlySubscriptionReport

    ''' <summary>
    ''' The month's social security subscription of the property: the members of this and the
    ''' previous pay month, those added and removed, and the social security salaries of each.
    ''' </summary>
    Private Function GetSSMonthlySubscriptionDS() As List(Of SSMonthlySubscriptionView)
        ' The previous month comes from GetPreviousPayMonth and goes through the same member
        ' selection as the current month.
        Dim PrevMonth = GetPreviousPayMonth()
        Dim Current = SSMemberPayrolls(PayMonth).Select(Function(X) X.Key).ToList()
        Dim Previous = SSMemberPayrolls(PrevMonth).Select(Function(X) X.Key).ToList()
        Dim CurrentNumbers = Current.Select(Function(P) P.EmployeeNumber).ToList()
        Dim PreviousNumbers = Previous.Select(Function(P) P.EmployeeNumber).ToList()
        ' Membership is compared by employee number only. A previous {1,2,3} and a current {2,3,4}
        ' give added {4}, removed {1} and a current count of 3.
        Dim Added = Current.Where(Function(P) Not PreviousNumbers.Contains(P.EmployeeNumber)).ToList()
        Dim Removed = Previous.Where(Function(P) Not CurrentNumbers.Contains(P.EmployeeNumber)).ToList()
        ' A missing property record leaves the employer number and company name Nothing.
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        ' The result is always one summary row. Each balance sums the SSSalary of its group, with
        ' a missing salary counting as 0.
        Return New List(Of SSMonthlySubscriptionView) From {
            New SSMonthlySubscriptionView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .PrevPayMonth = PrevMonth,
                .SSEmployerNumber = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityPropertyNumber),
                .SSCompanyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityCompanyName),
                .LocalCurrencyCode = If(MasterCurrency Is Nothing, Nothing, MasterCurrency.CurrencyCode), .LocalCurrencyFormat = MasterCurrencyFormat,
                .CurrentEmpCount = Current.Count, .AddedEmpCount = Added.Count, .RemovedEmpCount = Removed.Count,
                .PrevBalanceAmount = Previous.Sum(Function(P) If(P.SSSalary, 0)), .CurrentBalanceAmount = Current.Sum(Function(P) If(P.SSSalary, 0)),
                .AddedSSBalances = Added.Sum(Function(P) If(P.SSSalary, 0)), .RemovedSSBalances = Removed.Sum(Function(P) If(P.SSSalary, 0))}}
    End Function

End Class

Partial Public Class UnifiedSocialSecurityReport

    ''' <summary>
    ''' The unified social security list of the pay month: each member with names in four parts,
    ''' numbers, nationality, gender, social security and gross salary, the shares of the top rule;
    ''' RecordStatus "N" for a member enrolled in the month, "T" for one leaving in it.
    ''' </summary>
    Private Function GetUnifiedSocialSecurityDS() As List(Of UnifiedSocialSecurityView)
        ' The pay month's record gives the date span for the N and T statuses; when it is missing,
        ' every status stays empty.
        Dim Month = DataContext.Set(Of Entities.PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.PayMonth = PayMonth)
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        Dim Countries = DataContext.Set(Of Entities.Country)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Genders = DataContext.Set(Of Entities.Gender)().Where(Function(G) G.ClusterCode = ClusterCode).ToList()
        ' The month name and year are taken once and written onto every row.
        Dim Parts = PayMonthParts(PayMonth)
        Dim Rows As New List(Of UnifiedSocialSecurityView)
        For Each X In SSMemberPayrolls(PayMonth)
            Dim P = X.Key
            Dim E = X.Value
            Dim Country = Countries.FirstOrDefault(Function(C) C.CountryCode = E.NationalityCode)
            Dim Gender = Genders.FirstOrDefault(Function(G) G.GenderCode = E.GenderCode)
            ' The enrollment date is the payroll's own, else the employee's.
            Dim Enrolled = If(P.SSEnrollmentDate, E.SSEnrollmentDate)
            Dim Status = String.Empty
            If Month IsNot Nothing Then
                ' "N" means the enrollment date lies within the month's start and end dates, both
                ' ends included.
                If Enrolled.HasValue AndAlso Enrolled.Value >= Month.StartDate AndAlso Enrolled.Value <= Month.EndDate Then Status = "N"
                ' "T" is checked after "N" and replaces it. A member enrolled and leaving in the
                ' same month shows "T". A termination date from any earlier month also gives "T".
                If P.Terminated.GetValueOrDefault() OrElse (E.TerminationDate.HasValue AndAlso E.TerminationDate.Value <= Month.EndDate) Then Status = "T"
            End If
            ' The share percents come from TopOneEmployeeSharePercent and
            ' TopOneEmployerSharePercent, so every row carries the same pair. The currency format
            ' is the master currency's format, whatever the payroll currency.
            Rows.Add(New UnifiedSocialSecurityView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                     .EmployeeName1 = If(DisplayAlternateNames, E.EmployeeName1Alternate, E.EmployeeName1), .EmployeeName2 = If(DisplayAlternateNames, E.EmployeeName2Alternate, E.EmployeeName2),
                     .EmployeeName3 = If(DisplayAlternateNames, E.EmployeeName3Alternate, E.EmployeeName3), .EmployeeName4 = If(DisplayAlternateNames, E.EmployeeName4Alternate, E.EmployeeName4),
                     .SSEmployerNumber = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityPropertyNumber), .SSNumber = E.SSNumber, .NationalNumber = E.NationalNumber,
                     .NationalityCode = E.NationalityCode, .SystemNationalityCode = E.NationalityCode,
                     .NationalityName = If(Country Is Nothing, Nothing, If(DisplayAlternateNames, Country.NationalityNameAlternate, Country.NationalityName)),
                     .CurrencyCode = P.CurrencyCode, .CurrencyFormat = MasterCurrencyFormat, .RecordStatus = Status,
                     .SSSalary = If(P.SSSalary, 0), .GrossSalary = If(P.GrossSalary, 0), .SSEnrollmentDate = Enrolled, .MonthName = Parts.Key, .Year = Parts.Value,
                     .SSEmployeeSharePercent = TopOneEmployeeSharePercent, .SSEmployerSharePercent = TopOneEmployerSharePercent,
                     .GenderCode = E.GenderCode, .GenderName = If(Gender Is Nothing, Nothing, If(DisplayAlternateNames, Gender.GenderNameAlternate, Gender.GenderName)),
                     .SSPropertyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityPropertyName),
                     .SSCompanyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityCompanyName),
                     .SSLiaisonName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityLiaisonName),
                     .Foreigner = E.Foreigner, .StartDate = E.StartDate})
        Next
        Return Rows
    End Function

End Class

Partial Public Class TerminatedMonthlySupplementReport

    ''' <summary>
    ''' The social security members whose service ended in the pay month (a career termination in
    ''' the month's dates), with the termination reason and the last social security salary.
    ''' </summary>
    Private Function GetTerminatedMonthlySupplementDS() As List(Of TerminatedMonthlySupplementView)
        Dim Month = DataContext.Set(Of Entities.PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.PayMonth = PayMonth)
        ' An unknown pay month gives an empty list.
        If Month Is Nothing Then Return New List(Of TerminatedMonthlySupplementView)
        Dim FirstDay = Month.StartDate
        Dim LastDay = Month.EndDate
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        ' Only terminations that are not reverted, with a movement date inside the month's start
        ' and end dates, both ends included.
        Dim Terminations = DataContext.Set(Of Entities.CareerTermination)().
            Where(Function(T) T.ClusterCode = ClusterCode And T.PropertyCode = PropertyCode And Not T.Reverted And T.MovementDate >= FirstDay And T.MovementDate <= LastDay).ToList()
        Dim Rules = DataContext.Set(Of Entities.SSShareRule)().Where(Function(R) R.ClusterCode = ClusterCode And R.PropertyCode = PropertyCode).ToList()
        Dim Parts = PayMonthParts(PayMonth)
        Dim Rows As New List(Of TerminatedMonthlySupplementView)
        ' Only filtered employees flagged as social security members are checked; one with no
        ' termination in the month gets no row.
        For Each E In GetFilteredEmployeeEntities().Where(Function(X) X.SSMember)
            Dim Employee = E
            ' When an employee has several terminations in the month, the first in list order is
            ' used.
            Dim T = Terminations.FirstOrDefault(Function(X) X.EmployeeNumber = Employee.EmployeeNumber)
            If T Is Nothing Then Continue For
            ' All payrolls of the employee are read, then sorted latest first by the last four
            ' characters followed by the first two. "MM/yyyy" becomes "yyyyMM", so January of a
            ' later year ranks above December of the year before, which plain text order of
            ' "MM/yyyy" would reverse.
            Dim P = DataContext.Set(Of Entities.MonthlyPayroll)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode And X.EmployeeNumber = Employee.EmployeeNumber).
                ToList().OrderByDescending(Function(X) X.PayMonth.Substring(X.PayMonth.Length - 4) & X.PayMonth.Substring(0, 2)).FirstOrDefault()
            ' The employee's share rule, by nationality or foreigner flag, with the lowest rule
            ' number winning.
            Dim Rule = SSRuleOf(E, Rules)
            ' RecordStatus is always "T". Without any payroll, SSSalary is 0. Without a rule, both
            ' share percents are 0.
            Rows.Add(New TerminatedMonthlySupplementView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                     .EmployeeName1 = If(DisplayAlternateNames, E.EmployeeName1Alternate, E.EmployeeName1), .EmployeeName2 = If(DisplayAlternateNames, E.EmployeeName2Alternate, E.EmployeeName2),
                     .EmployeeName3 = If(DisplayAlternateNames, E.EmployeeName3Alternate, E.EmployeeName3), .EmployeeName4 = If(DisplayAlternateNames, E.EmployeeName4Alternate, E.EmployeeName4),
                     .SSEmployerNumber = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityPropertyNumber), .SSNumber = E.SSNumber,
                     .CurrencyCode = E.CurrencyCode, .CurrencyFormat = MasterCurrencyFormat, .RecordStatus = "T",
                     .SSSalary = If(P Is Nothing, 0D, If(P.SSSalary, 0D)), .SSEnrollmentDate = E.SSEnrollmentDate, .MonthName = Parts.Key, .Year = Parts.Value,
                     .SSEmployeeSharePercent = If(Rule Is Nothing, 0D, Rule.EmployeeSharePercent), .SSEmployerSharePercent = If(Rule Is Nothing, 0D, Rule.EmployerSharePercent),
                     .SSPropertyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityPropertyName),
                     .SSLiaisonName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityLiaisonName),
                     .SuspendReason = T.TerminationNotes, .TerminationReasonCode = T.TerminationReasonCode, .NationalityCode = E.NationalityCode, .Foreigner = E.Foreigner})
        Next
        Return Rows
    End Function

End Class

Partial Public Class MonthlyEmployerContributionReport

    ''' <summary>
    ''' The employer's social security contribution of the pay month per member: the employer
    ''' share, as local or expatriate amount by whether the employee is a foreigner, with the rule's
    ''' employer percent.
    ''' </summary>
    Private Function GetMonthlyEmployerContributionDS() As List(Of MonthlyEmployerContributionView)
        ' All share rules of the property are loaded once and matched per member through SSRuleOf.
        Dim Rules = DataContext.Set(Of Entities.SSShareRule)().Where(Function(R) R.ClusterCode = ClusterCode And R.PropertyCode = PropertyCode).ToList()
        ' Only share details of this pay month are loaded. Every share type of an employee is
        ' summed into one employer amount.
        Dim Shares = DataContext.Set(Of Entities.MonthlyPayrollSSShareDetail)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.PayMonth = PayMonth).ToList()
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Rows As New List(Of MonthlyEmployerContributionView)
        For Each X In SSMemberPayrolls(PayMonth)
            Dim E = X.Value
            ' Each row starts from the member's payroll and the filtered employees through
            ' PayrollEmployeeRow.
            Dim Row = PayrollEmployeeRow(Of MonthlyEmployerContributionView)(X.Key, Employees)
            Dim Amount = Shares.Where(Function(S) S.EmployeeNumber = E.EmployeeNumber).Sum(Function(S) If(S.EmployerShareAmount, 0))
            Dim Rule = SSRuleOf(E, Rules)
            Row.PayMonth = PayMonth
            ' "E" marks a foreigner and "L" a local. The amount goes into exactly one of the two
            ' columns: a foreigner with 50 gets local 0 and expat 50.
            Row.RecordStatus = If(E.Foreigner, "E", "L")
            Row.CurrencyFormat = MasterCurrencyFormat
            Row.LocalEmployerShareAmount = If(E.Foreigner, 0D, Amount)
            Row.ExpatEmployerShareAmount = If(E.Foreigner, Amount, 0D)
            ' The rule's employer percent likewise goes into one column by the foreigner flag.
            ' Without a rule, both columns are 0.
            Row.EmployerSharePercent = If(Rule Is Nothing OrElse E.Foreigner, 0D, Rule.EmployerSharePercent)
            Row.SSEmployerSharePercentForeigner = If(Rule Is Nothing OrElse Not E.Foreigner, 0D, Rule.EmployerSharePercent)
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class PNATaxReport

    ''' <summary>
    ''' The income tax statement of the pay month per employee of its payroll: the gross salary and
    ''' income tax of the pay month's year up to the pay month, the children, with the property's and
    ''' employee's details.
    ''' </summary>
    Private Function GetPNAIncomeTaxDS() As List(Of PNAIncomTaxView)
        ' The year is the part after the slash of the pay month.
        Dim Year = PayMonthParts(PayMonth).Value
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        ' First come the property's payrolls whose pay month ends with the year. Then, in memory,
        ' only those ordinally at or before the pay month are kept. Both share the year, so the
        ' two-digit month prefix decides: "03/yyyy" comes before "05/yyyy", and later months of
        ' the year drop out.
        Dim Payrolls = DataContext.Set(Of Entities.MonthlyPayroll)().
            Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And P.PayMonth.EndsWith(Year)).ToList().
            Where(Function(P) String.CompareOrdinal(P.PayMonth, PayMonth) <= 0).ToList()
        Dim MaritalStates = DataContext.Set(Of Entities.MaritalState)().Where(Function(M) M.ClusterCode = ClusterCode).ToList()
        Dim Dependants = DataContext.Set(Of Entities.EmployeeDependant)().Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode).ToList()
        Dim Rows As New List(Of PNAIncomTaxView)
        For Each E In GetFilteredEmployeeEntities()
            Dim Employee = E
            Dim Own = Payrolls.Where(Function(P) P.EmployeeNumber = Employee.EmployeeNumber).ToList()
            ' An employee with no payroll in the year up to the pay month gets no row.
            If Own.Count = 0 Then Continue For
            Dim Marital = MaritalStates.FirstOrDefault(Function(M) M.MaritalStateCode = Employee.MaritalStateCode)
            ' Gross salary sums the year's payrolls up to the pay month, with missing amounts as
            ' 0.
            Dim Gross = Own.Sum(Function(P) If(P.GrossSalary, 0))
            ' Children counts every dependant of the employee, of any type. Total equals
            ' GrossSalary. Year goes through Val, so a non-numeric year gives 0.
            Rows.Add(New PNAIncomTaxView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                     .PropertyName = If(PropertyRow Is Nothing, Nothing, If(DisplayAlternateNames, PropertyRow.PropertyNameAlternate, PropertyRow.PropertyName)),
                     .PropertyAddress = If(PropertyRow Is Nothing, Nothing, If(DisplayAlternateNames, PropertyRow.PropertyAddressAlternate, PropertyRow.PropertyAddress)),
                     .PropertyIncomeTaxNumber = If(PropertyRow Is Nothing, Nothing, PropertyRow.PropertyIncomeTaxNumber),
                     .PropertyPhone = If(PropertyRow Is Nothing, Nothing, PropertyRow.PropertyPhone),
                     .EmployeeFullName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName),
                     .IncomeTaxNumber = E.IncomeTaxNumber, .IDNumber = E.NationalNumber, .MaritalStatusCode = E.MaritalStateCode,
                     .MaritalStatusName = If(Marital Is Nothing, Nothing, If(DisplayAlternateNames, Marital.MaritalStateNameAlternateM, Marital.MaritalStateNameM)),
                     .Year = CInt(Val(Year)), .Children = Dependants.Where(Function(D) D.EmployeeNumber = Employee.EmployeeNumber).Count(),
                     .GrossSalary = Gross, .Total = Gross, .IncomeTax = Own.Sum(Function(P) If(P.IncomeTax, 0)),
                     .LocalCurrencyCode = If(MasterCurrency Is Nothing, Nothing, MasterCurrency.CurrencyCode), .LocalCurrencyFormat = MasterCurrencyFormat, .Month = PayMonth})
        Next
        Return Rows
    End Function

End Class

Partial Public Class SalariesTransferReport

    ''' <summary>The salary transfer letters: the basic details of each employee of the filter.</summary>
    Private Function GetSalariesTransferDS() As List(Of Views.BuiltIn.HR.Employee)
        Return LetterEmployees()
    End Function

End Class

Partial Public Class StatementOfAccountReport

    ''' <summary>The statements of account: the basic details of each employee of the filter.</summary>
    Private Function GetStatementOfAccountDS() As List(Of Views.BuiltIn.HR.Employee)
        Return LetterEmployees()
    End Function

End Class

Partial Public MustInherit Class BayanReportBase

    ''' <summary>The employees of the filter with their basic details and unit levels, as the letters print them.</summary>
    Protected Function LetterEmployees() As List(Of Views.BuiltIn.HR.Employee)
        ' These are the employees of GetFilterView(True), with their basic details, occupations
        ' and grades.
        Dim Rows = FunctionsModule.GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode),
                                                          ST.GetGrades(ClusterCode, PropertyCode), GetFilterView(True)).ToList()
        ' The call's result is not read; Rows is returned as this call leaves it.
        FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, Rows)
        Return Rows
    End Function

End Class

Partial Public Class JournalVoucherByAccountReport

    ''' <summary>
    ''' The payroll journal vouchers of the pay month by account: the voucher lines of the selected
    ''' voucher types summed per currency, account, analysis values and description.
    ''' </summary>
    Private Function GetJournalVoucherByAccountDS() As List(Of JournalVoucherByAccountView)
        Dim Types = VouchTypeList
        Dim Accounts = DataContext.Set(Of Entities.BOAccount)().Where(Function(A) A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode).ToList()
        Dim Currencies = DataContext.Set(Of Entities.Currency)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        ' The month's voucher lines are loaded, then filtered in memory. A missing or empty type
        ' list keeps every voucher type.
        Dim Lines = DataContext.Set(Of Entities.BOVoucherDetail)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.PayMonth = PayMonth).ToList().
            Where(Function(D) Types Is Nothing OrElse Types.Count = 0 OrElse Types.Contains(D.VoucherTypeCode)).ToList()
        Dim Rows As New List(Of JournalVoucherByAccountView)
        ' The Key members make groups compare by all four values. Lines equal in currency,
        ' account, analysis values and description merge into one row, with their debit and credit
        ' sums.
        For Each G In Lines.GroupBy(Function(D) New With {Key D.CurrencyCode, Key D.AccountNumber, Key D.TValues, Key D.RecordDescription})
            Dim Key = G.Key
            Dim Account = Accounts.FirstOrDefault(Function(A) A.AccountNumber = Key.AccountNumber)
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = Key.CurrencyCode)
            ' The analysis values are split on "|", "," or ";". "A|B,C" gives T0 "A", T1 "B" and
            ' T2 "C", with T3 to T5 Nothing; codes beyond the sixth are not shown.
            Dim TCodes = If(Key.TValues, String.Empty).Split(New Char() {"|"c, ","c, ";"c})
            ' An unknown currency shows its code as the name and a format without decimal zeros.
            ' An unknown account leaves the account name Nothing.
            Rows.Add(New JournalVoucherByAccountView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth,
                     .CurrencyCode = Key.CurrencyCode, .CurrencyName = If(Currency Is Nothing, Key.CurrencyCode, If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName)),
                     .CurrencyFormat = "#,##0." & New String("0"c, If(Currency Is Nothing, 0, Currency.CurrencyDecimals)),
                     .AccountNumber = Key.AccountNumber, .AccountName = If(Account Is Nothing, Nothing, If(DisplayAlternateNames, Account.AccountNameAlternate, Account.AccountName)),
                     .RecordDescription = Key.RecordDescription, .TValues = Key.TValues,
                     .DBAmount = G.Sum(Function(D) D.DBAmount), .CRAmount = G.Sum(Function(D) D.CRAmount),
                     .T0Code = TCodes.ElementAtOrDefault(0), .T1Code = TCodes.ElementAtOrDefault(1), .T2Code = TCodes.ElementAtOrDefault(2),
                     .T3Code = TCodes.ElementAtOrDefault(3), .T4Code = TCodes.ElementAtOrDefault(4), .T5Code = TCodes.ElementAtOrDefault(5)})
        Next
        ' Sorted by currency, then account. Rows with the same currency and account keep their
        ' grouping order.
        Return Rows.OrderBy(Function(R) R.CurrencyCode).ThenBy(Function(R) R.AccountNumber).ToList()
    End Function

End Class

Partial Public Class R10Report

    ''' <summary>Whether the allowance of the code is paid in kind.</summary>
    Private Function IsResultInkind(Code As String) As Boolean
        ' True when at least one allowance of the property has this code and is flagged Inkind.
        Return DataContext.Set(Of Entities.Allowance)().Any(Function(A) A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode And A.AllowanceCode = Code And A.Inkind)
    End Function

    ''' <summary>The name an exemption shows: the description where there is one, else the allowance's name, else the code.</summary>
    Private Function ConvertName(Description As String, Optional Code As String = Nothing) As String
        ' The description is returned as it is only when a code is given too.
        If Not String.IsNullOrEmpty(Description) AndAlso Code IsNot Nothing Then Return Description
        ' The lookup key is the code, else the description. ConvertName("X") looks up allowance
        ' "X" and returns its name, or "X" when there is none.
        Dim Key = If(Code, Description)
        Dim Allowance = DataContext.Set(Of Entities.Allowance)().FirstOrDefault(Function(A) A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode And A.AllowanceCode = Key)
        If Allowance Is Nothing Then Return Key
        Return If(DisplayAlternateNames, Allowance.AllowanceNameAlternate, Allowance.AllowanceName)
    End Function

    ''' <summary>
    ''' The R10 yearly statement of the period: one property record ("P") with the totals, then one
    ''' record per employee ("E") with the basic salary, allowances, in-kind allowances and income
    ''' tax of the period's payrolls and the exemptions of the tax calculation.
    ''' </summary>
    Private Function GetR10DS() As List(Of R10View)
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        ' These are the exemption lists of the tax calculation, with the allowance exemptions kept
        ' apart from the other ones.
        Dim Exemptions = GetTRNAndAllowanceExemptions()
        Dim NonAllowance = GetNonAllowanceAndFamilyExemption()
        ' Distinct employee numbers of the filter, so an employee listed twice is counted once.
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).Distinct().ToList()
        Dim Employees = DataContext.Set(Of Entities.Employee)().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).ToList()
        ' The pay months whose first date lies between FromFirst and ToFirst, both ends included.
        ' Their count becomes TotalMonth on every record.
        Dim Months = PayRollMonthsQry.Where(Function(M) M.FirstDate >= FromFirst And M.FirstDate <= ToFirst).Select(Function(M) M.PayMonth).ToList()
        Dim Payrolls = GetMonthlyPayrollList.Where(Function(P) Months.Contains(P.PayMonth) And Numbers.Contains(P.EmployeeNumber)).ToList()
        ' NewRow builds the fields every record shares: the property details, ToPayMonth, the
        ' month count and the local currency's decimals.
        Dim NewRow = Function(RecordType As String) New R10View With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = ToPayMonth, .TotalMonth = Months.Count,
                         .PropertyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.PropertyName), .PropertyAlternateName = If(PropertyRow Is Nothing, Nothing, PropertyRow.PropertyNameAlternate),
                         .PropertyIncomeTaxNumber = If(PropertyRow Is Nothing, Nothing, PropertyRow.PropertyIncomeTaxNumber), .PropertyPhone = If(PropertyRow Is Nothing, Nothing, PropertyRow.PropertyPhone),
                         .PropertyPOBox = If(PropertyRow Is Nothing, Nothing, PropertyRow.PropertyPOBox), .SSCompanyName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityCompanyName),
                         .SSLiasionName = If(PropertyRow Is Nothing, Nothing, PropertyRow.SocialSecurityLiaisonName), .City = If(PropertyRow Is Nothing, Nothing, PropertyRow.City),
                         .RecordType = RecordType, .LocalCurrencyDecimal = LocalCurrency.CurrencyDecimals}
        Dim Rows As New List(Of R10View)
        ' One "E" record per employee with payrolls in the period; an employee without any gets
        ' none.
        For Each G In Payrolls.GroupBy(Function(P) P.EmployeeNumber)
            Dim Number = G.Key
            ' An employee number with no employee record still gets a row, with Nothing as its
            ' name.
            Dim E = Employees.FirstOrDefault(Function(X) X.EmployeeNumber = Number)
            Dim Row = NewRow("E")
            Row.EmployeeNumber = Number
            Row.EmployeeName = If(E Is Nothing, Nothing, If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName))
            ' The employee type code is taken from the first payroll of the group.
            Row.EmployeeTypeCode = G.First().EmployeeTypeCode
            Row.TotalBasicSalary = G.Sum(Function(P) If(P.BasicSalary, 0))
            Row.TotalAllowances = G.Sum(Function(P) If(P.TotalAllowances, 0))
            Row.TotalInkindAllowances = G.Sum(Function(P) If(P.TotalInkindAllowances, 0))
            Row.TotalIncomeTax = G.Sum(Function(P) If(P.IncomeTax, 0))
            Dim Own = Exemptions.Where(Function(X) X.EmployeeNumber = Number).ToList()
            ' The transportation exemption counts only exemption entries that have a name, and
            ' within them only types that have a name. TotalAllowanceExemption sums every type,
            ' names or not.
            Row.TransportationExemption = Own.Where(Function(X) X.Name IsNot Nothing).SelectMany(Function(X) X.Type).Where(Function(T) T.Name IsNot Nothing).Sum(Function(T) T.Total)
            Row.TotalAllowanceExemption = Own.SelectMany(Function(X) X.Type).Sum(Function(T) T.Total)
            Row.TotalNonAllowanceExemption = NonAllowance.Where(Function(X) X.EmployeeNumber = Number).SelectMany(Function(X) X.Type).Sum(Function(T) T.Total)
            Rows.Add(Row)
        Next
        ' The "P" record holds the sum of each total over all "E" records.
        Dim Totals = NewRow("P")
        Totals.TotalBasicSalary = Rows.Sum(Function(R) R.TotalBasicSalary)
        Totals.TotalAllowances = Rows.Sum(Function(R) R.TotalAllowances)
        Totals.TotalInkindAllowances = Rows.Sum(Function(R) R.TotalInkindAllowances)
        Totals.TotalIncomeTax = Rows.Sum(Function(R) R.TotalIncomeTax)
        Totals.TotalAllowanceExemption = Rows.Sum(Function(R) R.TotalAllowanceExemption)
        Totals.TotalNonAllowanceExemption = Rows.Sum(Function(R) R.TotalNonAllowanceExemption)
        Totals.TransportationExemption = Rows.Sum(Function(R) R.TransportationExemption)
        ' Inserted at index 0, so the property record comes before the employee records. It is
        ' added even when no employee has payrolls, with all totals 0.
        Rows.Insert(0, Totals)
        Return Rows
    End Function

End Class

End Namespace
