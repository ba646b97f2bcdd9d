Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>The employee records the report's filter keeps, in employee number order.</summary>
    Protected Function GetFilteredEmployeeEntities() As List(Of Entities.Employee)
        ' Distinct keeps each employee number once even if the filter view repeats it. The list is
        ' built in memory first, so the query below gets a plain list to test with Contains.
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).Distinct().ToList()
        ' An employee must match on cluster, property and number together. When the filter keeps
        ' no one, this returns an empty list, and every report below then returns no rows. The
        ' sort by number runs in the query, before ToList.
        Return DataContext.Set(Of Entities.Employee)().
            Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And Numbers.Contains(E.EmployeeNumber)).
            OrderBy(Function(E) E.EmployeeNumber).ToList()
    End Function

    ''' <summary>A report row of type T carrying the employee's own columns (unit, grade, type, dates, salaries).</summary>
    Protected Function NewEmployeeRow(Of T As {EmployeeView, New})(E As Entities.Employee) As T
        ' Only the employee's own columns are copied; names and unit levels are left empty for
        ' WithNamesAndUnits. A missing UnitID becomes 0 rather than Nothing.
        Return New T With {
            .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
            .UnitID = If(E.UnitID, 0), .GradeCode = E.GradeCode, .OccupationCode = E.OccupationCode, .CurrencyCode = E.CurrencyCode,
            .EmployeeTypeCode = E.EmployeeTypeCode, .EmployeeStateCode = E.EmployeeStateCode, .DefaultShiftCode = E.DefaultShiftCode,
            .AttendanceRecord = E.AttendanceRecord, .ExcludeFromAttendanceSheet = E.ExcludeFromAttendanceSheet,
            .Archived = E.Archived, .TerminationDate = E.TerminationDate, .StartDate = E.StartDate,
            .StartBasicSalary = E.StartBasicSalary, .CurrentBasicSalary = E.CurrentBasicSalary}
    End Function

    ''' <summary>The rows with the employee's name (per names mode) and the unit's three levels filled.</summary>
    Protected Function WithNamesAndUnits(Of T As EmployeeView)(Rows As List(Of T)) As List(Of T)
        ' FillNamesAndUnits is skipped for an empty list, and the same list the caller passed is
        ' returned, so callers can chain it after building rows.
        If Rows.Count > 0 Then FillNamesAndUnits(Rows)
        Return Rows
    End Function

    ''' <summary>
    ''' The ministry of labour list: one row per employee of the filter with the property's name and
    ''' phone, the employee's occupation, nationality, gender, marital state, current basic salary and
    ''' the latest degree the employee holds.
    ''' </summary>
    Public Function GetMOLDS() As List(Of CustomMOLView)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        Dim Occupations = DataContext.Set(Of Entities.Occupation)().Where(Function(O) O.ClusterCode = ClusterCode And O.PropertyCode = PropertyCode).ToList()
        Dim Countries = DataContext.Set(Of Entities.Country)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Genders = DataContext.Set(Of Entities.Gender)().Where(Function(G) G.ClusterCode = ClusterCode).ToList()
        Dim MaritalStates = DataContext.Set(Of Entities.MaritalState)().Where(Function(M) M.ClusterCode = ClusterCode).ToList()
        Dim Degrees = DataContext.Set(Of Entities.Degree)().Where(Function(D) D.ClusterCode = ClusterCode).ToList()
        Dim EmployeeDegrees = DataContext.Set(Of Entities.EmployeeDegree)().Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode).ToList()
        ' With a master currency of 2 decimals this gives "#,##0.00". With no master currency the
        ' zero count adds no zeros and the format ends at "#,##0.".
        Dim Format = "#,##0." & New String("0"c, If(MasterCurrency Is Nothing, 0, MasterCurrency.CurrencyDecimals))

        Dim Result As New List(Of CustomMOLView)
        For Each E In Employees
            ' BasicSalary falls back to the start salary only when the current salary is Nothing;
            ' a current salary of 0 is kept as 0. Names follow DisplayAlternateNames here
            ' directly, since this report does not call WithNamesAndUnits.
            Dim Row As New CustomMOLView With {
                .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                .EmployeeFullName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName),
                .OccupationCode = E.OccupationCode, .NationalityCode = E.NationalityCode, .NationalNumber = E.NationalNumber,
                .GenderCode = E.GenderCode, .MaritalStateCode = E.MaritalStateCode, .StartDate = E.StartDate,
                .BasicSalary = If(E.CurrentBasicSalary, E.StartBasicSalary), .CurrencyFormat = Format}
            ' The property row is loaded once and repeated on every row. If it is missing, name
            ' and phone stay unset.
            If PropertyRow IsNot Nothing Then
                Row.PropertyName = If(DisplayAlternateNames, PropertyRow.PropertyNameAlternate, PropertyRow.PropertyName)
                Row.PropertyPhone = PropertyRow.PropertyPhone
            End If
            ' Every lookup in the loop uses a list loaded before the loop, so no employee costs an
            ' extra query. FirstOrDefault takes the first of repeated codes, and a missing code
            ' leaves the name unset. EmpJob then copies the chosen occupation name.
            Dim Occupation = Occupations.FirstOrDefault(Function(O) O.OccupationCode = E.OccupationCode)
            If Occupation IsNot Nothing Then
                Row.OccupationName = If(DisplayAlternateNames, Occupation.OccupationNameAlternate, Occupation.OccupationName)
                Row.EmpJob = Row.OccupationName
            End If
            Dim Country = Countries.FirstOrDefault(Function(C) C.CountryCode = E.NationalityCode)
            If Country IsNot Nothing Then Row.NationalityName = If(DisplayAlternateNames, Country.NationalityNameAlternate, Country.NationalityName)
            Dim Gender = Genders.FirstOrDefault(Function(G) G.GenderCode = E.GenderCode)
            If Gender IsNot Nothing Then Row.GenderName = If(DisplayAlternateNames, Gender.GenderNameAlternate, Gender.GenderName)
            Dim MaritalState = MaritalStates.FirstOrDefault(Function(M) M.MaritalStateCode = E.MaritalStateCode)
            If MaritalState IsNot Nothing Then
                ' The marital state is named in the employee's gender (the male and female names differ).
                Dim Female = Gender IsNot Nothing AndAlso Gender.GenderCode = "F"
                Row.MaritalStateName = If(DisplayAlternateNames,
                                          If(Female, MaritalState.MaritalStateNameAlternateF, MaritalState.MaritalStateNameAlternateM),
                                          If(Female, MaritalState.MaritalStateNameF, MaritalState.MaritalStateNameM))
            End If
            ' The highest DegreeYear wins. OrderByDescending in LINQ to Objects is stable, so two
            ' degrees of the same year keep their load order and the first loaded one is taken.
            Dim LastDegree = EmployeeDegrees.Where(Function(D) D.EmployeeNumber = E.EmployeeNumber).OrderByDescending(Function(D) D.DegreeYear).FirstOrDefault()
            If LastDegree IsNot Nothing Then
                Row.DegreeCode = LastDegree.DegreeCode
                Row.Specialty = LastDegree.Specialty
                ' If the degree code has no Degree row, DegreeCode and Specialty are still filled
                ' but DegreeName stays unset.
                Dim Degree = Degrees.FirstOrDefault(Function(D) D.DegreeCode = LastDegree.DegreeCode)
                If Degree IsNot Nothing Then Row.DegreeName = If(DisplayAlternateNames, Degree.DegreeNameAlternate, Degree.DegreeName)
            End If
            Result.Add(Row)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' The employees of the filter born in the report's month (the month of the as-of date, else of
    ''' the pay month's last date): BirthDate is the birthday in the report's year, BirthDateValue the
    ''' real birth date; ordered by birthday.
    ''' </summary>
    Public Function DSForEmployeesBornInAMonthRpt() As List(Of EmployeesBornInAMonthView)
        ' ToDate is preferred, then FromDate, then today, so a report with only a FromDate in
        ' March lists March birthdays.
        Dim ReportDate = If(ToDate, If(FromDate, Date.Today))
        ' The month test runs in memory, because GetFilteredEmployeeEntities has already called
        ' ToList.
        Dim Rows = GetFilteredEmployeeEntities().
            Where(Function(E) E.BirthDate.Month = ReportDate.Month).
            Select(Function(E)
                       Dim Row = NewEmployeeRow(Of EmployeesBornInAMonthView)(E)
                       Row.BirthDateValue = E.BirthDate
                       ' The birthday is moved into the report's year and clamped to that month's
                       ' length. A 29 February birth in a 2023 report gives 28 February 2023,
                       ' since DaysInMonth(2023, 2) is 28; in 2024 it stays 29 February.
                       Row.BirthDate = New Date(ReportDate.Year, E.BirthDate.Month, Math.Min(E.BirthDate.Day, Date.DaysInMonth(ReportDate.Year, E.BirthDate.Month)))
                       Return Row
                   End Function).OrderBy(Function(R) R.BirthDate).ThenBy(Function(R) R.EmployeeNumber).ToList()
        Return WithNamesAndUnits(Of EmployeesBornInAMonthView)(Rows)
    End Function

    ''' <summary>
    ''' The custody items the employees of the filter hold (only the selected items where the user chose
    ''' some), with the item's name, the custody date, notes, turn-in date and whether it was lost.
    ''' </summary>
    Public Function DSForEmployeesCustdyReport() As List(Of EmployeesCustodyReportView)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        ' An empty selection means no item filter, and every custody is kept. That test runs after
        ' ToList, in memory, so the selection is never sent to the database.
        Dim SelectedItems = Helper.GetCustodyItemsArray(DataContext, ClusterCode, SessionID)
        Dim Items = DataContext.Set(Of Entities.CustodyItem)().Where(Function(I) I.ClusterCode = ClusterCode).ToList()
        Dim Custodies = DataContext.Set(Of Entities.EmployeeCustody)().
            Where(Function(C) C.ClusterCode = ClusterCode And C.PropertyCode = PropertyCode And Numbers.Contains(C.EmployeeNumber)).ToList().
            Where(Function(C) SelectedItems.Count = 0 OrElse SelectedItems.Contains(C.CustItemCode)).
            OrderBy(Function(C) C.EmployeeNumber).ThenBy(Function(C) C.CustDate).ToList()
        Dim Rows As New List(Of EmployeesCustodyReportView)
        For Each C In Custodies
            ' First cannot fail here, because custodies were limited to numbers taken from the
            ' same Employees list.
            Dim Row = NewEmployeeRow(Of EmployeesCustodyReportView)(Employees.First(Function(E) E.EmployeeNumber = C.EmployeeNumber))
            Dim Item = Items.FirstOrDefault(Function(I) I.CustItemCode = C.CustItemCode)
            ' When the item code has no CustodyItem row, the raw code is shown in place of a name.
            Row.CustodyItem = If(Item Is Nothing, C.CustItemCode, If(DisplayAlternateNames, Item.CustItemNameAlternate, Item.CustItemName))
            Row.CustodyDate = C.CustDate
            Row.Notes = C.Notes
            Row.TurnInDate = C.TurnInDate
            Row.Lost = C.Lost
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

    ''' <summary>The previous jobs of the employees of the filter, latest first per employee.</summary>
    Public Function GetEmployeePrevJobDS() As List(Of EmployeePreviousJobReportView)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        ' Jobs are loaded, then sorted in memory: by employee number, then newest StartDate first
        ' within each employee.
        Dim Jobs = DataContext.Set(Of Entities.EmployeePrevJob)().
            Where(Function(J) J.ClusterCode = ClusterCode And J.PropertyCode = PropertyCode And Numbers.Contains(J.EmployeeNumber)).ToList().
            OrderBy(Function(J) J.EmployeeNumber).ThenByDescending(Function(J) J.StartDate).ToList()
        Dim Rows As New List(Of EmployeePreviousJobReportView)
        For Each J In Jobs
            ' Each job gives its own row, so an employee with three previous jobs appears three
            ' times. First is again safe because Numbers came from Employees.
            Dim Row = NewEmployeeRow(Of EmployeePreviousJobReportView)(Employees.First(Function(E) E.EmployeeNumber = J.EmployeeNumber))
            ' StartDate carries the previous job's start (the row's own dates), not the hire date.
            Row.StartDate = J.StartDate
            Row.EndDate = J.EndDate
            Row.Employer = J.Employer
            Row.Occupation = J.Occupation
            Row.TerminationReason = J.TerminationReason
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

    ''' <summary>The degrees of the employees of the filter with the degree's and country's names, by year.</summary>
    Public Function GetEmployeeEducationsReport() As List(Of EmployeeEducationView)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Degrees = DataContext.Set(Of Entities.Degree)().Where(Function(D) D.ClusterCode = ClusterCode).ToList()
        Dim Countries = DataContext.Set(Of Entities.Country)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        ' Degrees sort oldest year first within each employee, unlike GetMOLDS, which takes only
        ' the latest.
        Dim EmployeeDegrees = DataContext.Set(Of Entities.EmployeeDegree)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And Numbers.Contains(D.EmployeeNumber)).ToList().
            OrderBy(Function(D) D.EmployeeNumber).ThenBy(Function(D) D.DegreeYear).ToList()
        Dim Rows As New List(Of EmployeeEducationView)
        For Each D In EmployeeDegrees
            Dim Row = NewEmployeeRow(Of EmployeeEducationView)(Employees.First(Function(E) E.EmployeeNumber = D.EmployeeNumber))
            Row.DegreeCode = D.DegreeCode
            Row.DegreeYear = D.DegreeYear
            Row.CountryCode = D.CountryCode
            Row.Institute = D.Institute
            Row.Specialty = D.Specialty
            Row.DegreeDocument = D.DegreeDocument
            Row.DegreeDocumentType = D.DegreeDocumentType
            ' A missing Degree or Country row leaves only that name unset; the codes, institute
            ' and document fields are still copied.
            Dim Degree = Degrees.FirstOrDefault(Function(X) X.DegreeCode = D.DegreeCode)
            If Degree IsNot Nothing Then Row.DegreeName = If(DisplayAlternateNames, Degree.DegreeNameAlternate, Degree.DegreeName)
            Dim Country = Countries.FirstOrDefault(Function(X) X.CountryCode = D.CountryCode)
            If Country IsNot Nothing Then Row.CountryName = If(DisplayAlternateNames, Country.CountryNameAlternate, Country.CountryName)
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

    ''' <summary>
    ''' The security (police) list: one row per employee of the filter with the property's name, the
    ''' employee's occupation, nationality, mother's name, national number (the security permit),
    ''' address and home phone.
    ''' </summary>
    Public Function GetSecurityDS() As List(Of SecurityView)
        ' Like GetMOLDS, this report sets the full name itself and does not call
        ' WithNamesAndUnits, so unit levels stay unset.
        Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode)
        Dim Occupations = DataContext.Set(Of Entities.Occupation)().Where(Function(O) O.ClusterCode = ClusterCode And O.PropertyCode = PropertyCode).ToList()
        Dim Countries = DataContext.Set(Of Entities.Country)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        ' Each name lookup selects the chosen-language text and then takes FirstOrDefault, so a
        ' missing occupation or country gives Nothing, not an error. The security permit field
        ' takes NationalNumber.
        Return GetFilteredEmployeeEntities().Select(Function(E) New SecurityView With {
            .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
            .EmployeeFullName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName),
            .PropertyName = If(PropertyRow Is Nothing, Nothing, If(DisplayAlternateNames, PropertyRow.PropertyNameAlternate, PropertyRow.PropertyName)),
            .OccupationCode = E.OccupationCode,
            .OccupationName = Occupations.Where(Function(O) O.OccupationCode = E.OccupationCode).Select(Function(O) If(DisplayAlternateNames, O.OccupationNameAlternate, O.OccupationName)).FirstOrDefault(),
            .NationalityCode = E.NationalityCode,
            .NationalityName = Countries.Where(Function(C) C.CountryCode = E.NationalityCode).Select(Function(C) If(DisplayAlternateNames, C.NationalityNameAlternate, C.NationalityName)).FirstOrDefault(),
            .MotherName = E.MotherName, .SecurityPermitNumber = E.NationalNumber,
            .Addrees = If(DisplayAlternateNames, E.AddressAlternate, E.Address), .HomePhone = E.HomePhone}).ToList()
    End Function

End Class

End Namespace
