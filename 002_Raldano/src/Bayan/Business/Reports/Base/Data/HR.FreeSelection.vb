Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The free selection rows: each employee of the filter (those matching every code given, a
    ''' code left empty matches all) with the profile columns the free selection cells bind to,
    ''' names of the employee type, state, gender, marital state, nationality, religion, grade and
    ''' medical insurance class filled from their tables.
    ''' </summary>
    Protected Function FreeSelectionRows(Of T As {EmployeeProfileView, New})(Codes As Dictionary(Of String, String)) As List(Of KeyValuePair(Of T, Entities.Employee))
        ' An employee passes a code check when the code's key is absent from Codes, its value is
        ' Nothing or empty, or it equals the employee's code exactly. For example, with Codes
        ' {"Gender", "F"}, an employee with "M" fails. With {"Gender", ""}, every employee passes.
        Dim Matches = Function(E As Entities.Employee, Name As String, Value As String) Not Codes.ContainsKey(Name) OrElse String.IsNullOrEmpty(Codes(Name)) OrElse Codes(Name) = Value
        ' All seven checks are joined with And, so each one runs for every employee. Keys are
        ' looked up by their exact string, so a caller's dictionary restricts only the codes it
        ' names; any key spelled differently from the ones here is ignored.
        Dim Employees = GetFilteredEmployeeEntities().
            Where(Function(E) Matches(E, "Grade", E.GradeCode) And Matches(E, "MaritalState", E.MaritalStateCode) And Matches(E, "Gender", E.GenderCode) And
                              Matches(E, "BloodType", E.BloodTypeCode) And Matches(E, "Nationality", E.NationalityCode) And Matches(E, "Religion", E.ReligionCode) And
                              Matches(E, "Sponser", E.SponserCode)).ToList()
        ' Each lookup table is read into memory once, before the loop, and then searched per
        ' employee. Types, grades and medical insurance classes are limited to the property as
        ' well as the cluster; the other tables are limited to the cluster only.
        Dim Types = DataContext.Set(Of Entities.EmployeeType)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
        Dim States = DataContext.Set(Of Entities.EmployeeState)().Where(Function(X) X.ClusterCode = ClusterCode).ToList()
        Dim Genders = DataContext.Set(Of Entities.Gender)().Where(Function(X) X.ClusterCode = ClusterCode).ToList()
        Dim MaritalStates = DataContext.Set(Of Entities.MaritalState)().Where(Function(X) X.ClusterCode = ClusterCode).ToList()
        Dim Countries = DataContext.Set(Of Entities.Country)().Where(Function(X) X.ClusterCode = ClusterCode).ToList()
        Dim Religions = DataContext.Set(Of Entities.Religion)().Where(Function(X) X.ClusterCode = ClusterCode).ToList()
        Dim Grades_ = DataContext.Set(Of Entities.Grade)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
        Dim Classes = DataContext.Set(Of Entities.MIClass)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
        ' When DisplayAlternateNames is set, the alternate name is returned as it stands, even
        ' when it is Nothing; there is no fall back to the primary name.
        Dim Pick = Function(Name As String, Alternate As String) If(DisplayAlternateNames, Alternate, Name)
        Dim Rows As New List(Of KeyValuePair(Of T, Entities.Employee))
        For Each E In Employees
            ' The lambdas of this iteration read Employee. Each FirstOrDefault below runs at once,
            ' so every lookup is made with this iteration's record.
            Dim Employee = E
            ' The row starts from NewEmployeeRow for E. The four name parts it carries are then
            ' replaced by the primary or alternate ones, chosen by Pick.
            Dim Row = NewEmployeeRow(Of T)(E)
            Row.EmployeeName1 = Pick(E.EmployeeName1, E.EmployeeName1Alternate) : Row.EmployeeName2 = Pick(E.EmployeeName2, E.EmployeeName2Alternate)
            Row.EmployeeName3 = Pick(E.EmployeeName3, E.EmployeeName3Alternate) : Row.EmployeeName4 = Pick(E.EmployeeName4, E.EmployeeName4Alternate)
            ' When a code has no match in its table, the name column is left as NewEmployeeRow set
            ' it; the same holds for every lookup below.
            Dim Type = Types.FirstOrDefault(Function(X) X.EmployeeTypeCode = Employee.EmployeeTypeCode)
            If Type IsNot Nothing Then Row.EmployeeTypeName = Pick(Type.EmployeeTypeName, Type.EmployeeTypeNameAlternate)
            Dim State = States.FirstOrDefault(Function(X) X.EmployeeStateCode = Employee.EmployeeStateCode)
            If State IsNot Nothing Then Row.EmployeeStateName = Pick(State.EmployeeStateName, State.EmployeeStateNameAlternate)
            Dim Gender = Genders.FirstOrDefault(Function(X) X.GenderCode = Employee.GenderCode)
            If Gender IsNot Nothing Then Row.GenderName = Pick(Gender.GenderName, Gender.GenderNameAlternate)
            Dim Marital = MaritalStates.FirstOrDefault(Function(X) X.MaritalStateCode = Employee.MaritalStateCode)
            ' The marital name takes the female form only when the gender code is exactly "F". Any
            ' other code, Nothing included, gets the male form, so an employee with "M" or no
            ' gender both read the M name.
            If Marital IsNot Nothing Then Row.MaritalStatusName = If(E.GenderCode = "F", Pick(Marital.MaritalStateNameF, Marital.MaritalStateNameAlternateF), Pick(Marital.MaritalStateNameM, Marital.MaritalStateNameAlternateM))
            ' Nationality is found by matching the employee's NationalityCode against the country
            ' code; the name shown is the country's NationalityName.
            Dim Country = Countries.FirstOrDefault(Function(X) X.CountryCode = Employee.NationalityCode)
            If Country IsNot Nothing Then Row.NationalityName = Pick(Country.NationalityName, Country.NationalityNameAlternate)
            Dim Religion = Religions.FirstOrDefault(Function(X) X.ReligionCode = Employee.ReligionCode)
            If Religion IsNot Nothing Then Row.ReligionName = Pick(Religion.ReligionName, Religion.ReligionNameAlternate)
            Dim Grade = Grades_.FirstOrDefault(Function(X) X.GradeCode = Employee.GradeCode)
            If Grade IsNot Nothing Then Row.GradeName = Pick(Grade.GradeName, Grade.GradeNameAlternate)
            Dim MIClass = Classes.FirstOrDefault(Function(X) X.MIClassCode = Employee.MIClassCode)
            If MIClass IsNot Nothing Then Row.MIClassName = Pick(MIClass.MIClassName, MIClass.MIClassNameAlternate)
            ' These profile columns are copied from the employee record unchanged, with no lookup
            ' or conversion.
            Row.BloodTypeCode = E.BloodTypeCode
            Row.SCPoints = E.SCPoints
            Row.BirthDate = E.BirthDate
            Row.CorporateStartDate = E.CorporateStartDate
            Row.IndemnityStartDate = E.IndemnityStartDate
            Row.BirthPlace = E.BirthPlace
            Row.City = E.City
            Row.Address = E.Address
            Row.AddressAlternate = E.AddressAlternate
            Row.POBox = E.POBox
            Row.PostalCode = E.PostalCode
            Row.HomePhone = E.HomePhone
            Row.MobileNumber = E.MobileNumber
            Row.Email = E.Email
            Row.NationalNumber = E.NationalNumber
            Row.MotherName = E.MotherName
            Row.IncomeTaxNumber = E.IncomeTaxNumber
            Row.SSNumber = E.SSNumber
            Row.SSSalary = E.SSSalary
            Row.EmployeePhoto = E.EmployeePhoto
            ' CanViewSalary is set to True on every row this method builds.
            Row.CanViewSalary = True
            ' The entity stays paired with its row so callers such as FillFreeSelection can fill
            ' further columns from the same record without looking the employee up again.
            Rows.Add(New KeyValuePair(Of T, Entities.Employee)(Row, E))
        Next
        Return Rows
    End Function

    ''' <summary>The free selection columns every line of the employee carries (the employee's own record).</summary>
    Protected Function FillFreeSelection(Row As EmployeeFreeSelectionView, E As Entities.Employee) As EmployeeFreeSelectionView
        ' PropertyName receives the property code itself, not a looked-up name.
        Row.PropertyName = PropertyCode
        ' When the current basic salary is Nothing, the start basic salary is used instead. For
        ' example, current Nothing and start 500 gives 500.
        Row.BasicSalary = If(E.CurrentBasicSalary, E.StartBasicSalary)
        Row.MIMember = E.MIMember
        Row.MIClass = E.MIClassCode
        Row.LifeInsurance = E.LifeInsurance
        Row.PolicyNumber = E.LIPolicyNumber
        ' A missing coverage amount shows as 0.
        Row.LifeInsuranceCoverage = If(E.LifeInsuranceCoverageAmount, 0)
        Row.HRRemarks = E.Remarks
        Row.BusinessEmail = E.BusinessEmail
        Row.MedicalCheckupRequired = E.MedicalCheckupRequired
        Row.LockerNumber = E.LockerNumber
        Row.LockerCombination = E.LockerCombination
        Row.TKNumber = E.TKNumber
        Row.TKNumber2 = E.TKNumber2
        Row.TKShortCode = E.TKShortCode
        ' PayMonth is the report's pay month, so it is the same on every row.
        Row.PayMonth = PayMonth
        Row.GenderCode = E.GenderCode
        Row.MaritalStatusCode = E.MaritalStateCode
        Row.NationalityCode = E.NationalityCode
        Row.ReligionCode = E.ReligionCode
        Row.Foreigner = E.Foreigner
        Row.Sponsor = E.SponserCode
        ' The same row object is returned, so the call can sit inside a Select over the pairs.
        Return Row
    End Function

End Class

Partial Public Class HREmployeeFreeSelectionReport

    ''' <summary>The employees of the filter matching the chosen grade, marital state, gender, blood type, nationality and religion, with every free selection column.</summary>
    Private Function GetFreeSelectionDS() As List(Of EmployeeFreeSelectionView)
        ' Only these six keys are given, so the sponsor is never restricted here. Any selection
        ' the user leaves empty matches every employee.
        Dim Codes As New Dictionary(Of String, String) From {{"Grade", GradeCode}, {"MaritalState", MaritalStateCode}, {"Gender", GenderCode},
                                                            {"BloodType", BloodTypeCode}, {"Nationality", NationalityCode}, {"Religion", ReligionCode}}
        ' FreeSelectionRows builds the rows, FillFreeSelection completes each row from its own
        ' entity, and WithNamesAndUnits then runs once over the whole list.
        Return WithNamesAndUnits(FreeSelectionRows(Of EmployeeFreeSelectionView)(Codes).Select(Function(X) FillFreeSelection(X.Key, X.Value)).ToList())
    End Function

End Class

Partial Public Class TKEmployeeFreeSelectionReport

    ''' <summary>The employees of the filter with the free selection columns, the timekeeping ones (attendance record, numbers, shift) among them.</summary>
    Private Function GetFreeSelectionDS() As List(Of EmployeeFreeSelectionView)
        ' With an empty dictionary, no key is found, so every employee of the filter is kept.
        Return WithNamesAndUnits(FreeSelectionRows(Of EmployeeFreeSelectionView)(New Dictionary(Of String, String)).Select(Function(X) FillFreeSelection(X.Key, X.Value)).ToList())
    End Function

End Class

Partial Public Class PREmployeeFreeSelectionReport

    ''' <summary>
    ''' The pay month's payroll employees matching the chosen gender, marital state and sponsor,
    ''' with their payroll amounts and, where chosen, the amount of the cash allowance, the in-kind
    ''' allowance and the deduction.
    ''' </summary>
    Private Function GetFreeSelectionDS() As List(Of PREmployeeFreeSelectionView)
        ' Only gender, marital state and sponsor restrict the rows here; grade, blood type,
        ' nationality and religion are absent from Codes and so pass every employee.
        Dim Codes As New Dictionary(Of String, String) From {{"Gender", GenderCode}, {"MaritalState", MaritalStateCode}, {"Sponser", SponserCode}}
        Dim Payrolls = PayMonthPayrolls(PayMonth)
        ' Allowance and deduction lines of the whole pay month are loaded once and split per
        ' employee in memory inside the loop.
        Dim Allowances = DataContext.Set(Of Entities.MonthlyPayrollAllowance)().Where(Function(A) A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode And A.PayMonth = PayMonth).ToList()
        Dim Deductions = DataContext.Set(Of Entities.MonthlyPayrollDeduction)().Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.PayMonth = PayMonth).ToList()
        Dim Rows As New List(Of PREmployeeFreeSelectionView)
        For Each X In FreeSelectionRows(Of PREmployeeFreeSelectionView)(Codes)
            Dim Row = X.Key
            Dim E = X.Value
            ' An employee with no payroll line in the pay month is dropped from the report. If
            ' there are several lines, only the first one found is used.
            Dim P = Payrolls.FirstOrDefault(Function(M) M.EmployeeNumber = E.EmployeeNumber)
            If P Is Nothing Then Continue For
            Row.PropertyName = PropertyCode
            ' Nullable payroll amounts default to 0, so the report never shows an empty amount.
            Row.BasicSalary = If(P.BasicSalary, 0)
            Row.DueSalary = If(P.DueSalary, 0)
            Row.SCAmount = If(E.SCAmount, 0)
            Row.ActualBasicSalary = If(P.ActualBasicSalary, 0)
            Row.TotalAllowances = If(P.TotalAllowances, 0)
            Row.TotalInKindAllowances = If(P.TotalInkindAllowances, 0)
            Row.GrossSalary = If(P.GrossSalary, 0)
            Row.TotalDeductions = If(P.TotalDeductions, 0)
            Row.NetSalary = If(P.NetSalary, 0)
            ' An unset SuspendSalary reads as False.
            Row.SuspendSalary = P.SuspendSalary.GetValueOrDefault()
            Row.GOSIMember = E.SSMember
            Row.GOSINumber = E.SSNumber
            Row.GOSISalary = If(P.SSSalary, 0)
            ' The payroll's enrollment date is preferred; the employee's own date is used only
            ' when the payroll has none.
            Row.GOSIEnrollmentDate = If(P.SSEnrollmentDate, E.SSEnrollmentDate)
            Row.Returnss = E.SSReturn
            Row.GOSIEmployeeShare = If(E.SSEmployeeShare, 0)
            Row.GOSIEmployerShare = If(E.SSEmployerShare, 0)
            Row.DeductIncomeTax = E.DeductIncomeTax
            Row.ReturnIncomeTax = E.ReturnIncomeTax
            Row.FixedSCAmount = E.FixedSCAmount
            Row.GenderCode = E.GenderCode
            Row.MaritalStatusCode = E.MaritalStateCode
            Row.SponserCode = E.SponserCode
            Dim Own = Allowances.Where(Function(A) A.EmployeeNumber = E.EmployeeNumber).ToList()
            ' Amounts of every line with the chosen allowance code are summed, and a line with no
            ' TotalAmount adds 0. For example, lines of 100 and Nothing give 100, and no matching
            ' line gives 0.
            Row.CashAllowanceAmount = Own.Where(Function(A) A.AllowanceCode = CashAllowaneCode).Sum(Function(A) If(A.TotalAmount, 0))
            Row.InkindAllowanceAmount = Own.Where(Function(A) A.AllowanceCode = InkindAllowanceCode).Sum(Function(A) If(A.TotalAmount, 0))
            ' Deduction lines are matched on both employee and code, then summed in the same way
            ' as the allowances.
            Row.DeductionAmount = Deductions.Where(Function(D) D.EmployeeNumber = E.EmployeeNumber And D.DeductionCode = DeductionCode).Sum(Function(D) If(D.TotalAmount, 0))
            Rows.Add(Row)
        Next
        ' Names and units are applied only to the rows that had a payroll line.
        Return WithNamesAndUnits(Rows)
    End Function

End Class

End Namespace
