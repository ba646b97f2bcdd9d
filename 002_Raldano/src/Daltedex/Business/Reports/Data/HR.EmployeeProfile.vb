' The employee profile report's eight data sets (EmployeeProfileReport.vb):
' the profile of each employee the filter keeps and its sections. Educations, previous jobs and
' recognitions come from the custom data sources beside them (their rows are the report's row types);
' the other sections read their records for the employees in FilterView.
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports
Partial Public Class EmployeeProfileReport

    ''' <summary>
    ''' Cache for GetEmployeeProfilesDS. It stays Nothing until the first call, which builds it
    ''' once. Later calls return the same list, so a FilterView changed after that first call is not
    ''' reflected in the profiles.
    ''' </summary>
    Private _EmployeeProfilesDS As List(Of EmployeeProfileView)

    ''' <summary>The employees' keys that FilterView keeps, each once.</summary>
    Private Function FilteredEmployees() As HashSet(Of String)
        ' The employees are restricted to this report's cluster and property and then reduced to
        ' their numbers. The HashSet gives the section methods a fast Contains test per record.
        ' Every section method calls this again rather than caching it, so each one reads
        ' FilterView anew.
        Return New HashSet(Of String)(Me.FilterView.Where(Function(F) F.ClusterCode = ClusterCode And F.PropertyCode = PropertyCode).Select(Function(F) F.EmployeeNumber).Distinct().ToList())
    End Function

    ''' <summary>
    ''' One profile row per employee the filter keeps, with its lookup names in the display language,
    ''' its unit levels and its currency. Built once per run.
    ''' </summary>
    Private Function GetEmployeeProfilesDS() As List(Of EmployeeProfileView)
        ' The profiles are built only on the first call of a run; every later call skips straight
        ' to the return.
        If _EmployeeProfilesDS Is Nothing Then
            ' Keep decides which employees get a profile: an employee missing from FilterView gets
            ' no row at all.
            Dim Keep = FilteredEmployees()
            ' The display-language choice is read once, so every name column in every row uses the
            ' same language.
            Dim Alt = DisplayAlternateNames
            ' The employees of the cluster and property are materialized by ToList first. The Keep
            ' test and the ordering by EmployeeNumber then run in memory. Each lookup name is
            ' Nothing when its navigation (state, type, gender, religion, MI class, currency) is
            ' Nothing. A missing UnitID becomes 0.
            Dim Rows = (From E In New Persistence.DBContext.EmployeePrst(DataContext).GetAll().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
                        Where Keep.Contains(E.EmployeeNumber)
                        Order By E.EmployeeNumber
                        Select New EmployeeProfileView With {
                            .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                            .EmployeeName1 = If(Alt, E.EmployeeName1Alternate, E.EmployeeName1), .EmployeeName2 = If(Alt, E.EmployeeName2Alternate, E.EmployeeName2),
                            .EmployeeName3 = If(Alt, E.EmployeeName3Alternate, E.EmployeeName3), .EmployeeName4 = If(Alt, E.EmployeeName4Alternate, E.EmployeeName4),
                            .UnitID = If(E.UnitID, 0), .GradeCode = E.GradeCode, .OccupationCode = E.OccupationCode, .CurrencyCode = E.CurrencyCode,
                            .EmployeeTypeCode = E.EmployeeTypeCode, .EmployeeStateCode = E.EmployeeStateCode, .DefaultShiftCode = E.DefaultShiftCode,
                            .Archived = E.Archived, .TerminationDate = E.TerminationDate, .StartDate = E.StartDate, .AttendanceRecord = E.AttendanceRecord,
                            .ExcludeFromAttendanceSheet = E.ExcludeFromAttendanceSheet, .StartBasicSalary = E.StartBasicSalary, .CurrentBasicSalary = E.CurrentBasicSalary,
                            .EmployeeStateName = If(E.EmployeeState Is Nothing, Nothing, If(Alt, E.EmployeeState.EmployeeStateNameAlternate, E.EmployeeState.EmployeeStateName)),
                            .EmployeeTypeName = If(E.EmployeeType Is Nothing, Nothing, If(Alt, E.EmployeeType.EmployeeTypeNameAlternate, E.EmployeeType.EmployeeTypeName)),
                            .GenderName = If(E.Gender Is Nothing, Nothing, If(Alt, E.Gender.GenderNameAlternate, E.Gender.GenderName)),
                            .ReligionName = If(E.Religion Is Nothing, Nothing, If(Alt, E.Religion.ReligionNameAlternate, E.Religion.ReligionName)),
                            .MIClassName = If(E.MIClass Is Nothing, Nothing, If(Alt, E.MIClass.MIClassNameAlternate, E.MIClass.MIClassName)),
                            .CurrencyName = If(E.Currency Is Nothing, Nothing, If(Alt, E.Currency.CurrencyNameAlternate, E.Currency.CurrencyName)),
                            .BloodTypeCode = E.BloodTypeCode, .SCPoints = E.SCPoints, .BirthDate = E.BirthDate, .CorporateStartDate = E.CorporateStartDate,
                            .IndemnityStartDate = E.IndemnityStartDate, .BirthPlace = E.BirthPlace, .City = E.City, .Address = E.Address,
                            .AddressAlternate = E.AddressAlternate, .POBox = E.POBox, .PostalCode = E.PostalCode, .HomePhone = E.HomePhone,
                            .MobileNumber = E.MobileNumber, .Email = E.Email, .NationalNumber = E.NationalNumber, .MotherName = E.MotherName,
                            .IncomeTaxNumber = E.IncomeTaxNumber, .SSNumber = E.SSNumber, .SSSalary = E.SSSalary, .EmployeePhoto = E.EmployeePhoto}).ToList()
            ' The helper is handed the same list of rows that is cached below.
            Dim HelperClass = GetEmployeeHelperClass(Rows)
            ' Both Apply flags must be set before Execute runs for them to take effect.
            HelperClass.ApplyEmployeeName = True
            HelperClass.ApplyThreeLevelView = True
            ' Rows is stored in the cache only after Execute returns. If Execute throws, the cache
            ' stays Nothing and the next call rebuilds everything.
            HelperClass.Execute()
            _EmployeeProfilesDS = Rows
        End If
        Return _EmployeeProfilesDS
    End Function

    ''' <summary>The degrees of the filtered employees.</summary>
    Private Function GetEmployeeEducationsDS() As List(Of EmployeeProfileEducationView)
        ' The custom data source shares this report's DataContext, common variables and Lexicon.
        Dim Source As New CustomReport.DataSource.EmployeeEducation(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
        ' FilterView has to be assigned before GetDataSource is called, so the source limits
        ' itself to the same employees as the other sections.
        Source.FilterView = Me.FilterView
        ' Cast throws InvalidCastException if any item the source returns is not an
        ' EmployeeProfileEducationView.
        Return CType(Source.GetDataSource(), IEnumerable).Cast(Of EmployeeProfileEducationView)().ToList()
    End Function

    ''' <summary>The dependants of the filtered employees.</summary>
    Private Function GetEmployeeDependantsDS() As List(Of EmployeeDependantView)
        ' The employee set is rebuilt from FilterView for this section.
        Dim Keep = FilteredEmployees()
        ' All dependants of the cluster and property are materialized, and only those of kept
        ' employees are mapped. MIBeneficiary becomes CoveredByMedicalInsurance. No ordering is
        ' applied, so rows keep the order the function returned them in.
        Return (From D In FunctionsModule.GetEmployeeDependants(DataContext, ClusterCode, PropertyCode).ToList()
                Where Keep.Contains(D.EmployeeNumber)
                Select New EmployeeDependantView With {
                    .ClusterCode = D.ClusterCode, .PropertyCode = D.PropertyCode, .EmployeeNumber = D.EmployeeNumber,
                    .DependantNumber = D.DependantNumber, .DependantName = If(DisplayAlternateNames, D.DependantNameAlternate, D.DependantName),
                    .BirthDate = D.BirthDate, .BirthPlace = D.BirthPlace, .CoveredByMedicalInsurance = D.MIBeneficiary}).ToList()
    End Function

    ''' <summary>The previous jobs of the filtered employees.</summary>
    Private Function GetEmployeePreviousJobsDS() As List(Of EmployeePreviousJobsView)
        ' This section follows the same pattern as educations: shared context, the same
        ' FilterView, then a cast of every item to the section's row type.
        Dim Source As New CustomReport.DataSource.EmployeePreviousJob(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
        Source.FilterView = Me.FilterView
        Return CType(Source.GetDataSource(), IEnumerable).Cast(Of EmployeePreviousJobsView)().ToList()
    End Function

    ''' <summary>The warnings of the filtered employees, with their type and reason names.</summary>
    Private Function GetEmployeeWarningsDS() As List(Of EmployeeWarningsView)
        ' The employee set is rebuilt from FilterView for this section.
        Dim Keep = FilteredEmployees()
        ' The warnings are filtered by cluster and property before ToList, and by employee
        ' afterwards. WarningID is turned into text for WarningNumber. A missing type or reason
        ' leaves its name Nothing.
        Return (From W In DataContext.Set(Of Entities.EmployeeWarning)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
                Where Keep.Contains(W.EmployeeNumber)
                Select New EmployeeWarningsView With {
                    .ClusterCode = W.ClusterCode, .PropertyCode = W.PropertyCode, .EmployeeNumber = W.EmployeeNumber,
                    .WarningDate = W.WarningDate, .WarningNumber = W.WarningID.ToString(),
                    .WarningTypeName = If(W.WarningType Is Nothing, Nothing, If(DisplayAlternateNames, W.WarningType.WarningTypeNameAlternate, W.WarningType.WarningTypeName)),
                    .WarningReasonName = If(W.WarningReason Is Nothing, Nothing, If(DisplayAlternateNames, W.WarningReason.WarningReasonNameAlternate, W.WarningReason.WarningReasonName))}).ToList()
    End Function

    ''' <summary>The career movements of the filtered employees: each movement's date and reason.</summary>
    Private Function GetEmployeeCareerMovementsDS() As List(Of EmployeeCareerMovementsView)
        Dim Keep = FilteredEmployees()
        ' Movements are ordered by employee and then by date, so each employee's career reads
        ' chronologically.
        Return (From M In DataContext.Set(Of Entities.EmployeeMovement)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
                Where Keep.Contains(M.EmployeeNumber)
                Order By M.EmployeeNumber, M.MovementDate
                Select New EmployeeCareerMovementsView With {
                    .ClusterCode = M.ClusterCode, .PropertyCode = M.PropertyCode, .EmployeeNumber = M.EmployeeNumber,
                    .MovmentTypeID = M.MovementID, .MovementDate = M.MovementDate,
                    .TypeName = If(M.MovementReason Is Nothing, Nothing, If(DisplayAlternateNames, M.MovementReason.MovementReasonNameAlternate, M.MovementReason.MovementReasonName))}).ToList()
    End Function

    ''' <summary>The official documents of the filtered employees, with their type names.</summary>
    Private Function GetEmployeeOfficalDocumentsDS() As List(Of EmployeeOfficialDocumentView)
        Dim Keep = FilteredEmployees()
        ' An official document without a document type gets a Nothing type name, but it still
        ' appears with its number, place and dates. There is no ordering.
        Return (From D In DataContext.Set(Of Entities.EmployeeOfficialDocument)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).ToList()
                Where Keep.Contains(D.EmployeeNumber)
                Select New EmployeeOfficialDocumentView With {
                    .ClusterCode = D.ClusterCode, .PropertyCode = D.PropertyCode, .EmployeeNumber = D.EmployeeNumber,
                    .DocumentTypeName = If(D.OfficialDocumentType Is Nothing, Nothing, If(DisplayAlternateNames, D.OfficialDocumentType.DocumentTypeNameAlternate, D.OfficialDocumentType.DocumentTypeName)),
                    .DocumentNumber = D.DocumentNumber, .IssuePlace = D.IssuePlace, .IssueDate = D.IssueDate, .ExpiryDate = D.ExpiryDate}).ToList()
    End Function

    ''' <summary>The recognitions of the filtered employees.</summary>
    Private Function GetEmployeeRecognitionsDS() As List(Of EmployeeRecognitionsView)
        ' This section follows the same pattern as educations, with recognitions as the row type.
        Dim Source As New CustomReport.DataSource.EmployeeRecognition(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
        Source.FilterView = Me.FilterView
        Return CType(Source.GetDataSource(), IEnumerable).Cast(Of EmployeeRecognitionsView)().ToList()
    End Function

End Class
End Namespace
