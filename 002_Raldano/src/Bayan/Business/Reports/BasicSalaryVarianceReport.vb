' Builds the basic salary variance payroll report. The Register methods set up its filters: the
' pay month as the only date, grouping by up to three admin-unit levels or by employee, employee
' types, and sorting by employee number or name. getDatasource checks ValidFilters, then wraps the
' rows from GetBasicSalaryVarianceDS as the report's single data source. RegisterVariables turns
' the chosen grouping and sort-group options into report variables for the layout that LoadReport
' returns. GetProcessMethod supplies the processor that groups and sorts the rows.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Collections.Generic
Imports Raldano.Bayan.Persistence.ORepositories
Imports System.Data.Entity

Namespace Bayan.Business.Reports
    Partial Public Class BasicSalaryVarianceReport
        Inherits BayanReportBase

        ''' <summary>
        ''' Only the year of the pay month matters here: every pay month in the same year gives the
        ''' same start date.
        ''' </summary>
        Public Overrides ReadOnly Property ConsideredStartDate As Date?
            Get
                ' The text after the first slash is read as the year and converted implicitly to
                ' Integer, and the result is January 1 of that year. A PayMonth with no slash
                ' raises an index error here.
                Return New Date(PayMonth.Split("/"c)(1), 1, 1)
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of IEnumerable)
            ' Checking first means no data is loaded when a required filter is missing, and the
            ' caller gets a ReportException instead.
            If Not ValidFilters Then
                Throw New ReportException()
            End If

            ' The returned list holds exactly one element, the main row collection.
            Dim ReportLst As New List(Of IEnumerable)
            Dim MainDataSource As List(Of BasicSalaryVarianceView)

            MainDataSource = GetBasicSalaryVarianceDS()

            ''''' Add to datasource
            ReportLst.Add(MainDataSource)

            Return ReportLst
        End Function

        ''' <summary>
        ''' True only when ClusterCode, PropertyCode and SessionID are all non-empty and
        ''' CheckPayMonth accepts PayMonth. Any single empty value or a rejected pay month makes it
        ''' False.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                'make sure all parameters are entered
                Return Not (
                            (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode)) OrElse _
                            String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth))
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#Region "Properties"

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property


        ''' <summary>
        ''' The layout is looked up by the report's enum value, the same value that ReportMainTitle
        ''' uses.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.BasicSalaryVarianceReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Returns the processor that handles up to three grouping levels and then sorts employees
        ''' within them.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            'prepare np datatables
            Dim InsertionNodes As New Dictionary(Of ReportControlType, List(Of String))
            InsertionNodes(ReportControlType.DetailedHeader) = New List(Of String)
            InsertionNodes(ReportControlType.SummarizedHeader) = New List(Of String)
            InsertionNodes(ReportControlType.DetailedGroup) = New List(Of String)
            InsertionNodes(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            InsertionNodes(ReportControlType.DetailedGroup).Add("DetailedGroupPanel")
            Dim MultipleTablesSupported As Dictionary(Of ReportControlType, System.Collections.Generic.List(Of String)) = Nothing

            ' The processor is built with Nothing as its map of controls that support multiple
            ' tables.
            Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(MultipleTablesSupported)
        End Function

#End Region

#Region "Initializations"

        Public Overrides Sub RegisterDateOptions()
            ' The pay month is the only date choice, and it may fall outside the payroll period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing,
                                                                                             New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The four flags are combined with Or, so the user is offered all four grouping
            ' choices.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The signature checkboxes registered here work together with LoadSignatures returning
            ' True.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is registered before employee name, which sets the order of the two
            ' sorting choices.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides Sub RegisterVariables()

            ' With no grouping option selected, GroupBy is None (0).
            Dim GroupByOption As GroupByOptions = Helper.GetGroupByOption(FilterCriteiraObj).GetValueOrDefault()
            ReportVariables.Add("GroupBy", CInt(GroupByOption))
            ' Employee maps to "ByEmp", first level to "ByDep", second to "BySec" and third to
            ' "ByOut". None, or any other value, gives Nothing.
            ReportVariables.Add("StringGroupBy",
                                    If(GroupByOption = GroupByOptions.Employee, "ByEmp",
                                    If(GroupByOption = GroupByOptions.AdminUnitFirstLevel, "ByDep",
                                    If(GroupByOption = GroupByOptions.AdminUnitSecondLevel, "BySec",
                                    If(GroupByOption = GroupByOptions.AdminUnitThirdLevel, "ByOut", Nothing)))))
            ' This reads .Value directly instead of using a default as GroupBy does, so it raises
            ' an exception when no sort-group option is selected.
            ReportVariables.Add("SortGroupBy",
                                    CInt(Helper.GetSortGroupByOption(FilterCriteiraObj).Value))
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The main title joins the report's name with the selected pay month as its detail
                ' part.
                Return GetReportMainTitle(ReportEnum.BasicSalaryVarianceReport, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        Public Overrides ReadOnly Property LoadSignatures As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

    End Class
End Namespace
