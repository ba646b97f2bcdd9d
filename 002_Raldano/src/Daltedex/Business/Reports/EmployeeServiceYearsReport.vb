' Builds a years-of-service report for one cluster and property. It keeps employees who started
' before a chosen date, works out each one's service years and which band of width RankStep they
' fall into, then attaches each one's three-level administrative unit data. getDatasource checks
' ValidFilters before running the query and returns the result as its single data source. The
' Register methods fill FilterCriteiraObj with the options that the Helper getters read back
' later, and GetProcessMethod picks the cross-tab column from the selected report view.
Imports System.Runtime.CompilerServices
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
Public Class EmployeeServiceYearsReport
    Inherits DaltedexReportBase

    ''' <summary>
    ''' Cache for RankStep. It stays Nothing until the property is first read, and after that the
    ''' filter value is never read again for this instance.
    ''' </summary>
    Private _RankStep As Integer?
    Public ReadOnly Property RankStep As Integer
        Get
            ' Later changes to the filter criteria are not picked up once a value is cached.
            If Not _RankStep.HasValue Then
                _RankStep = Helper.GetRankStep(FilterCriteiraObj, Lexicon.GetLexiconText("RankStep"))
            End If
            Return _RankStep
        End Get
    End Property
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
    Private Function GetEmployeeServiceYearsDS() As List(Of EmployeeServiceYearsView)
        Dim Employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim ASD As IEnumerable(Of EmployeeServiceYearsView)
        Dim UpToDate = Helper.GetUpToDate(FilterCriteiraObj)
        Dim UseCorporateDate = Helper.GetUseCorporateDate(FilterCriteiraObj)
        Dim EmployeeStatus = Helper.GetEmployeeStatus(FilterCriteiraObj)
        ' Service length is measured to two days before UpToDate, while the start-date filter
        ' below compares against UpToDate itself.
        Dim UpToDateMinusTwoDay As Date = Date.FromOADate(UpToDate.ToOADate - 2)

        ' The corporate start date is used only when the option is on and the employee has one;
        ' otherwise StartDate is used. Employees with any of the five codes missing are dropped.
        ' The status check narrows the list only when the selection is exactly "C": then only
        ' non-archived "C" employees remain, and any other selection leaves status unfiltered
        ' here.
        ASD = (From E In Employees.AsEnumerable Join F In GetFilterView() On E.ClusterCode Equals F.ClusterCode And E.PropertyCode Equals F.PropertyCode _
               And E.EmployeeNumber Equals F.EmployeeNumber _
               Where (If(UseCorporateDate, If(E.CorporateStartDate.HasValue, E.CorporateStartDate, E.StartDate) < UpToDate, E.StartDate < UpToDate)) And E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode _
               And E.OccupationCode IsNot Nothing And E.GenderCode IsNot Nothing And E.MaritalStateCode IsNot Nothing _
               And E.EmployeeTypeCode IsNot Nothing And E.EmployeeStateCode IsNot Nothing _
               And If(EmployeeStatus.Count = 1 AndAlso EmployeeStatus.Contains("C"), If(E.EmployeeStateCode = "C" AndAlso (Not E.Archived), True, False), True)
               Select New EmployeeServiceYearsView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode,
                                                         .EmployeeNumber = E.EmployeeNumber,
                                                         .StartDate = If(UseCorporateDate, (If(E.CorporateStartDate.HasValue, E.CorporateStartDate, E.StartDate)), E.StartDate),
                                                         .ServiceYear = DateDiff(DateInterval.Day, .StartDate, UpToDateMinusTwoDay) / 365D,
                                                         .Rank = Math.Floor(DateDiff(DateInterval.Day, .StartDate, UpToDateMinusTwoDay) / 365D / RankStep) + 1,
                                                         .LowerLimit = Math.Floor(DateDiff(DateInterval.Day, .StartDate, UpToDateMinusTwoDay) / 365D / RankStep) * RankStep,
                                                         .UpperLimit = Math.Floor(DateDiff(DateInterval.Day, .StartDate, UpToDateMinusTwoDay) / 365D / RankStep) * RankStep + RankStep,
                                                         .Amount = 1})
        ' The inner join drops employees who have no row in EmployeesInThreeLevelAdminUnits. Names
        ' and unit levels come from that row, and the dates, ranks and amount are carried over
        ' from the first query.
        Dim EmployeeServiceYears = (From E In ASD Join R In EmployeesInThreeLevelAdminUnits On E.ClusterCode Equals R.ClusterCode And E.PropertyCode Equals R.PropertyCode _
                                   And E.EmployeeNumber Equals R.EmployeeNumber Select New EmployeeServiceYearsView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .EmployeeName = R.EmployeeName,
                                    .UnitCode = R.UnitCode, .UnitName = R.UnitName, .RecordOrder = R.RecordOrder, .Level1UnitCode = R.Level1UnitCode, .Level1UnitName = R.Level1UnitName,
                                    .Level1RecordOrder = R.Level1RecordOrder, .Level2UnitCode = R.Level2UnitCode, .Level2UnitName = R.Level2UnitName, .Level2RecordOrder = R.Level2RecordOrder,
                                    .Level3UnitCode = R.Level3UnitCode, .Level3UnitName = R.Level3UnitName, .Level3RecordOrder = R.Level3RecordOrder, .StartDate = E.StartDate, .ServiceYear = E.ServiceYear,
                                    .Rank = E.Rank, .LowerLimit = E.LowerLimit, .UpperLimit = E.UpperLimit, .Amount = E.Amount}).ToList
        Return EmployeeServiceYears
    End Function
    ''' <summary>
    ''' Fails with ReportException before any data is loaded when the filters are incomplete.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException
        End If
        Dim Datasource As New List(Of IEnumerable)
        Dim EmployeeServiceYears = GetEmployeeServiceYearsDS()
        Datasource.Add(EmployeeServiceYears)
        Return Datasource
    End Function
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Rejects a RankStep of zero or less, so the rank calculation never divides by zero or
            ' builds bands with a negative width. An UpToDate equal to Nothing is the default Date
            ' value, which means no date was set.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Helper.GetUpToDate(FilterCriteiraObj) = Nothing OrElse RankStep <= 0 Then Return False
            Return True
        End Get
    End Property
    Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.RPT1019)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim DateFormat = Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat, Nothing)
        Dim FilterCriteira As New List(Of String())
        ' In the detailed view the cross-tab shows ServiceYear with arguments 0 and 3. Any other
        ' view shows Amount with arguments 5 and 1 and the "D" format.
        If Helper.GetReportView(FilterCriteiraObj) = Reports.ReportType.Detailed Then
            FilterCriteira.Add(New String() {"ServiceYear", 0.ToString, 3.ToString, Nothing})
        Else
            FilterCriteira.Add(New String() {"Amount", 5.ToString, 1.ToString, "D"})
        End If
        ' DateFormat is passed through so the start date column uses the standard date format
        ' expression.
        Return New ThreeLevelAndEmployeeAndStartDateCrossTab(FilterCriteira, False, DateFormat)
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' Defaults the cut-off to today and accepts dates outside the period.
        ' GetEmployeeServiceYearsDS and ValidFilters read this value.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.UpToDate, Date.Today, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}, Lexicon.GetLexiconText("UpToDate")))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' These groupings match the three unit levels and the employee fields filled in by the
        ' second query.
        Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub
    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        ' UseCorporateDate enables the corporate start date choice made in the query.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.UseCorporateDate)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        ' Adds the status selection that the query reads through Helper.GetEmployeeStatus.
        AddEmployeeStatusOption()
        ' Registers RankStep as an integer spinner with a default of 1. The RankStep property
        ' looks this option up by its lexicon text.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.RankStep, 1, New ReportAttributes With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}, Lexicon.GetLexiconText("RankStep")))
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title includes the UpToDate detail, so it reflects the same cut-off used to
            ' calculate service years.
            Return GetReportMainTitle(ReportEnum.RPT1019, MainTitleDetailPartEnum.UpToDate)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' The subtitle lists the employee types, matching the EmployeeTypes multi-selection
            ' registered above.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
End Class
End Namespace
