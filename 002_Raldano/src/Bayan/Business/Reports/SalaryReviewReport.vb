Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Reports
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Core.Framework.Static

Namespace Bayan.Business.Reports
''' <summary>
''' Salary review report: getDatasource refuses to run until ValidFilters passes, then builds one
''' list of SalaryReviewView rows, one per employee in the three-level unit list, with that
''' employee's latest salary increase and a proposed salary.
''' </summary>
Public Class SalaryReviewReport
    Inherits BayanReportBase
#Region "Filters"
    ''' <summary>
    ''' Stays Nothing or empty until a lookup returns text, so an empty result is looked up again on
    ''' the next read.
    ''' </summary>
    Private _Year As String
    ''' <summary>
    ''' GetSalaryReviewDS converts this with CInt(Year), which runs only after ValidFilters has
    ''' confirmed the value is non-empty.
    ''' </summary>
    Public ReadOnly Property Year() As String
        Get
            If String.IsNullOrEmpty(_Year) Then
                ' The value is looked up by its label text, which must match the label registered
                ' in RegisterOtherOptions. It is cached after the first non-empty read.
                _Year = GetIntegerSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Year"))
            End If
            Return _Year
        End Get
    End Property

    ''' <summary>
    ''' Nothing means "not read yet". Because HasValue is the test, a read that returns 0 is cached
    ''' too, unlike Year, which retries on empty.
    ''' </summary>
    Private _IncreasePercent As Decimal?
    Public ReadOnly Property IncreasePercent() As Decimal
        Get
            ' The percent is read by its own label because it is registered under the same option
            ' enum as the year. It is cached, and its default of 0 fails ValidFilters.
            If Not _IncreasePercent.HasValue Then _IncreasePercent = GetIncreasePercent(FilterCriteiraObj, Lexicon.GetLexiconText("IncreasePercent"))
            Return CType(_IncreasePercent, Decimal)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The result holds exactly one entry, the salary review rows, so the report sees a single data
    ''' set.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' The data source is never built from incomplete filters.
        If Not ValidFilters Then Throw New ReportException()
        Dim ReportDataSource As New List(Of System.Collections.IEnumerable)
        ' All rows, currency names and formats included, are complete before they are added.
        Dim SalaryReviews As List(Of SalaryReviewView) = GetSalaryReviewDS()
        ReportDataSource.Add(SalaryReviews)
        Return ReportDataSource
    End Function

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored layout registered for this report's enum value.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.SalaryReviewReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A negative percent passes, since only exactly 0 is rejected. Reading Year and
    ''' IncreasePercent here fills their caches, and later reads in the data source, title and
    ''' variables reuse them.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' OrElse stops at the first empty value, so Year and IncreasePercent are not looked up
            ' while cluster, property or session is missing.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse
                String.IsNullOrEmpty(SessionID) OrElse
                String.IsNullOrEmpty(Year) OrElse (IncreasePercent = 0D) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both arguments go straight to BayanReportBase, and nothing is built here.
    ''' </summary>
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    ''' <summary>
    ''' Filter criteria are offered in HR mode.
    ''' </summary>
    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    ''' <summary>
    ''' RecStatus compares the year of the latest increase with the Year filter, or the start date's
    ''' year when there is no increase or its date is DateTime.MinValue. A different year gives "V"
    ''' and the same year gives "I". ProposedSalary is 0 for "I" rows and for rows where salaries
    ''' are hidden. Otherwise it is CurrentBasicSalary plus IncreasePercent/100 of it. For example,
    ''' current 2000 with percent 5 gives 100 + 2000 = 2100.
    ''' </summary>
    Private Function GetSalaryReviewDS() As List(Of SalaryReviewView)
        ' The persistence object shares the report's DataContext. After the first join ends in
        ' ToList, the grouping and the join back run as in-memory LINQ over EmployeeMovements.
        Dim EMPST As New EmployeeMovementPrst(DataContext)
        Dim EMS = EMPST.GetAll()
        Dim Filters = GetFilterView(True)
        ' The movement history is limited to employees who pass the report filters.
        Dim EmployeeMovements As List(Of EmployeeMovement) = (From EM In EMS
                         Join F In Filters
                             On EM.ClusterCode Equals F.ClusterCode And EM.PropertyCode Equals F.PropertyCode And
                                EM.EmployeeNumber Equals F.EmployeeNumber
                         Select EM).ToList()
        ' Only movements that carry a salary-increase detail count, and the latest such movement
        ' date is kept per employee.
        Dim EmpGroupLastchanges = (From EM In EmployeeMovements
                 Where EM.EmployeeMovementDetails.Any(Function(x) x.MovementTypeID = MovementTypeEnum.SalaryIncrease)
                 Group EM By EM.ClusterCode, EM.PropertyCode, EM.EmployeeNumber Into EMG = Group
                    Select New With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode,
                                     .EmployeeNumber = EmployeeNumber, .IncreaseDate = EMG.Max(Function(x) x.MovementDate)})
        ' This joins back on that date to recover the old salary, new salary and increase amount
        ' from the matching movement.
        Dim EmpIncreases = (From ELI In EmpGroupLastchanges
                     Join EM In EmployeeMovements
                     On ELI.ClusterCode Equals EM.ClusterCode And ELI.PropertyCode Equals EM.PropertyCode And
                        ELI.EmployeeNumber Equals EM.EmployeeNumber And ELI.IncreaseDate Equals EM.MovementDate
                     Where EM.EmployeeMovementDetails.Any(Function(x) x.MovementTypeID = MovementTypeEnum.SalaryIncrease)
                     Select New With {.ClusterCode = ELI.ClusterCode, .PropertyCode = ELI.PropertyCode,
                                                    .EmployeeNumber = ELI.EmployeeNumber, .IncreaseDate = EM.MovementDate,
                                                    .OldBasicSalary = EM.EmployeeMovementIncreas.OldBasicSalary,
                                                    .NewBasicSalary = EM.EmployeeMovementIncreas.NewBasicSalary,
                                                    .IncreaseAmount = EM.EmployeeMovementIncreas.IncreaseAmount}).ToList


        ' Every employee in the three-level unit list gets a row, and employees with no salary
        ' increase get nulls from the left join. If two salary-increase movements share an
        ' employee's latest date, that employee gets one row for each.
        Dim ReportDS As List(Of SalaryReviewView) = (From E In EmployeesInThreeLevelAdminUnits
                        Group Join CI In EmpIncreases
                        On E.ClusterCode Equals CI.ClusterCode And E.PropertyCode Equals CI.PropertyCode And
                           E.EmployeeNumber Equals CI.EmployeeNumber
                        Into CIgroup = Group
                        From CIN In CIgroup.DefaultIfEmpty()
                        Select New SalaryReviewView With
                              {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode,
                               .EmployeeNumber = E.EmployeeNumber,
                               .EmployeeName = E.EmployeeName, .UnitCode = E.UnitCode, .UnitName = E.UnitName,
                               .RecordOrder = E.RecordOrder,
                               .OccupationCode = E.OccupationCode, .OccupationName = E.OccupationName,
                               .Level1UnitCode = E.Level1UnitCode,
                               .Level1UnitName = E.Level1UnitName, .Level1RecordOrder = E.Level1RecordOrder,
                               .Level2UnitCode = E.Level2UnitCode,
                               .Level2UnitName = E.Level2UnitName, .Level2RecordOrder = E.Level2RecordOrder,
                               .Level3UnitCode = E.Level3UnitCode,
                               .Level3UnitName = E.Level3UnitName, .Level3RecordOrder = E.Level3RecordOrder,
                               .CurrencyCode = E.CurrencyCode,
                               .IncreaseDate = If(CIN Is Nothing, Nothing, CIN.IncreaseDate.ToString.Substring(0, 11)),
                               .PrevBasicSalary = If(Not E.CanViewSalaries OrElse CIN Is Nothing, 0, CIN.OldBasicSalary),
                               .NewBasicSalary = If(Not E.CanViewSalaries OrElse CIN Is Nothing, 0, CIN.NewBasicSalary),
                               .IncreaseAmount = If(Not E.CanViewSalaries OrElse CIN Is Nothing, 0, CIN.IncreaseAmount),
                               .StartDate = E.StartDate, .StartBasicSalary = If(Not E.CanViewSalaries, Nothing, E.StartBasicSalary),
                               .CanViewSalaries = E.CanViewSalaries,
                               .RecStatus = If(CIN Is Nothing OrElse CIN.IncreaseDate = DateTime.MinValue, If(E.StartDate.Year <> CInt(Year), "V", "I"), If(CIN.IncreaseDate.Year <> CInt(Year), "V", "I")),
                               .DueIncreaseDate = If(CIN Is Nothing OrElse CIN.IncreaseDate = DateTime.MinValue, DateAdd(DateInterval.Year, 1, E.StartDate), DateAdd(DateInterval.Year, 1, CIN.IncreaseDate)),
                               .CurrentBasicSalary = If(Not E.CanViewSalaries, Nothing, E.CurrentBasicSalary),
                               .LastSalaryIncreasePercent = If((If(CIN Is Nothing OrElse CIN.OldBasicSalary = Decimal.Zero, Decimal.Zero, CIN.OldBasicSalary)) <> Decimal.Zero, If(CIN Is Nothing, 0, CIN.IncreaseAmount / CIN.OldBasicSalary), 0),
                               .ProposedSalary = If(.RecStatus = "I" Or (Not E.CanViewSalaries), CType(0, Decimal?),
                               CType(CType((IncreasePercent / 100) * .CurrentBasicSalary, Decimal?) + .CurrentBasicSalary, Decimal?))
                                }).ToList
        ' Currency data is fetched once per call and is respected by DisplayAlternateNames for its
        ' names.
        Dim Currencys = GetCurrencyView(DataContext, DisplayAlternateNames)
        ' Rows whose currency code is not in the currency list keep no currency name or format.
        For Each E In ReportDS
            ' A linear search runs for each row, and if a code appears twice in the list, the
            ' first match supplies the name and format.
            Dim index = Currencys.FindIndex(Function(x) x.CurrencyCode = E.CurrencyCode)
            If index <> -1 Then
                E.CurrencyName = Currencys.Item(index).CurrencyName
                E.CurrencyFormat = Currencys.Item(index).CurrencyFormat
            End If
        Next
        ' DueIncreaseDate is one year after the latest increase, or after StartDate when there is
        ' none. LastSalaryIncreasePercent is a fraction: an increase of 150 on an old salary of
        ' 3000 gives 0.05. It is 0 when there is no increase or the old salary is 0. Hidden
        ' salaries come back as 0 or Nothing.
        Return ReportDS
    End Function

    ''' <summary>
    ''' A new processing method object is returned on each call.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
    End Function

    Public Overrides Sub RegisterDateOptions()
    End Sub

    ''' <summary>
    ''' Grouping is offered at all three admin unit levels and by employee, which match the Level1
    ''' to Level3 fields set on each row.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The employee type selection registered here is also what ReportSubTitle1 reports.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' Group headers can repeat on each page, and dates can be shown in Hijri form.
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    ''' <summary>
    ''' Registration order is employee status, year, then percent. The year default comes from
    ''' GetNextYear, using the ClusterCode and PropertyCode already set when this runs, and the
    ''' percent starts at 0.
    ''' </summary>
    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.Year,
                                                         GetNextYear(DataContext, ClusterCode, PropertyCode),
                              New ReportAttributes With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}, Lexicon.GetLexiconText("Year")))

        ' The shared Year enum is kept, so the label is the only thing that tells this option
        ' apart from the year.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.Year,
                                                         0,
                              New ReportAttributes With {.Enable = True, .SpinNumberType = SpinNumberType.Float}, Lexicon.GetLexiconText("IncreasePercent")))
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        ' The base class's default print options are used unchanged.
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        ' The base class's default sort-group options are used unchanged.
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employees can be sorted by number or by name, and these are the only two sorting options
        ' registered.
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The title adds the Year filter as its detail part.
            Return GetReportMainTitle(ReportEnum.SalaryReviewReport, MainTitleDetailPartEnum.Year)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    ''' <summary>
    ''' IncreasePercent is read from its cache here, so the variable matches the percent used for
    ''' ProposedSalary.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        ' The report receives the percent as a fraction, so 5 becomes 0.05.
        ReportVariables.Add("ProposedPercent", IncreasePercent / 100)
    End Sub

End Class
End Namespace
