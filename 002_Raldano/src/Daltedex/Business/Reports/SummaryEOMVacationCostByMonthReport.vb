' Builds an HR report of end-of-month vacation cost summarized by month for one year chosen in the
' filters. The Register methods add grouping, selection, sorting and other options to
' FilterCriteiraObj, and the year is read back from that object and cached. The start and end
' dates span 1 January to 31 December of that year. getDatasource runs only after the cluster,
' property, session and year filters pass validation. It returns one view whose rows are shaped by
' a cross-tab processing method with a single currency-formatted Amount entry.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Reports.ReportsProxy
Imports Stimulsoft.Report

Namespace Daltedex.Business.Reports
    Partial Public Class SummaryEOMVacationCostByMonthReport : Inherits DaltedexReportBase


        ''' <summary>
        ''' Cached year text; it stays empty until Year is first read.
        ''' </summary>
        Private _Year As String
        Public ReadOnly Property Year() As String
            Get
                ' Looked up by the same lexicon label used for the year combo box in
                ' RegisterOtherOptions. An empty result is not cached, so it is looked up again on
                ' the next read.
                If String.IsNullOrEmpty(_Year) Then _Year = Helper.GetIntegerSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Year"))
                Return _Year
            End Get
        End Property

        Public Overrides ReadOnly Property ConsideredEndDate() As Date?
            Get
                ' CInt(Year) throws when Year is empty or not numeric, so these date properties
                ' should only be read once ValidFilters is True.
                Return New Date(CInt(Year), 12, 31)
            End Get
        End Property

        Public Overrides ReadOnly Property ConsideredStartDate() As Date?
            Get
                Return New Date(CInt(Year), 1, 1)
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

            ' Stops with ReportException rather than querying with incomplete filters.
            If Not ValidFilters Then Throw New ReportException
            Dim DS As New List(Of System.Collections.IEnumerable)
            ' The returned list always holds exactly one data source.
            DS.Add(Me.GetSummeryEOMVacationCostByMonthView)
            Return DS
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' All four values must be non-empty. Because of OrElse, Year and its lookup are
                ' evaluated only when the first three are present.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse String.IsNullOrEmpty(Year) Then Return False
                Return True
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.SummaryEOMVacationCostByMonthReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim CrossTabList As New List(Of String())

            ' The number of decimal places follows the master currency's CurrencyDecimals setting.
            Dim DecimalFormatExpression As String = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, MasterCurrency.CurrencyDecimals.ToString)

            ' This is the only cross-tab entry: the Amount field, two settings of 1, and the
            ' currency format expression.
            CrossTabList.Add(New String() {"Amount", 1.ToString, 1.ToString, DecimalFormatExpression})

            ' The Detailed view and every other view build the same processor with the same
            ' arguments.
            If Helper.GetReportView(FilterCriteiraObj) = ReportType.Detailed Then
                Return New ThreeLevelAndEmployeeAndVacationSummarizedCrossTab(CrossTabList, True)
            Else
                Return New ThreeLevelAndEmployeeAndVacationSummarizedCrossTab(CrossTabList, True)
            End If
        End Function

        ''' <summary>
        ''' No date options are registered; the reporting period comes only from the Year combo box.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The grouping flags are combined with Or into one value: three admin-unit levels plus
            ' employee.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.AdminUnits))
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.Employees))
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmployeeType)(MultiSelectionArrays.EmployeeTypes))
            ' Vacation type choices are limited to accrued types of the current cluster and
            ' property. The display field switches to alternate names when DisplayAlternateNames
            ' is set, and the value field is VacationTypeCode.
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, VacationType)(MultiSelectionArrays.VacationTypes, Nothing, ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.Accrued).ToList, IIf(DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName"), "VacationTypeCode", GetType(String)))
        End Sub

        Public Overrides Sub RegisterOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            ' The year combo box items come from GetYearDS for the current cluster and property.
            ' Its label is the same lexicon text that Year uses to read the chosen value.
            AddOtherOptionsToFilterCriteiraObj(FilterCriteiraObj, Helper.GetFilterSourceView(Of String, String)(Helper.GetYearDS(DataContext, ClusterCode, PropertyCode)), OtherOptionsEnum.ComboBox, Lexicon.GetLexiconText("Year"))
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return GetReportMainTitle(ReportEnum.SummaryEOMVacationCostByMonthReport, MainTitleDetailPartEnum.FromToYear)

            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                ' The first subtitle shows the employee-type selection.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property GetStyle() As ReportStyle
            Get
                ' The report uses a landscape letter page layout.
                Return ReportStyle.LetterLandScape
            End Get
        End Property
    End Class
End Namespace
