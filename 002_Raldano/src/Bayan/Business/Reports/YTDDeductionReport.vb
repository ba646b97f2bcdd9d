' Builds a payroll report of year-to-date amounts for a single deduction code, filtered by
' cluster, property, pay month and the chosen deduction. getDatasource first checks ValidFilters,
' then wraps the rows from GetYTDDeductionDS as the report's only data set. Two helper functions
' sum one employee's deduction amounts, either the employee share or the employer share, across
' every payroll month from the start of the year up to the selected month. The Register overrides
' set which filter, grouping, sorting and print options the criteria object offers, and
' GetProcessMethod tells the renderer which layout panels play which role.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports

    Partial Public Class YTDDeductionReport
        Inherits BayanReportBase

#Region "Filter Customization Code"

#Region "Fields"
        ''' <summary>
        ''' Cached deduction code, filled lazily from the filter criteria by the DeductionCode
        ''' property.
        ''' </summary>
        Private _DeductionCode As String
#End Region

#Region "Properties"

        Public ReadOnly Property DeductionCode As String
            Get
                ' The lookup runs on first access and again on any later access while the cached
                ' value is still empty, so a missing filter value is looked up each time rather
                ' than cached as empty.
                If String.IsNullOrEmpty(_DeductionCode) Then _DeductionCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Deduction"))
                Return _DeductionCode
            End Get
        End Property

        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Sums CalculatedAmount for one employee and deduction code over the payroll months whose
        ''' FirstDate lies between FirstDateOfYear and PMFirstDate, both ends included. For example,
        ''' with FirstDateOfYear 1 January and PMFirstDate 1 March, the January, February and March
        ''' months count. The DeductionCode parameter shadows the class property of the same name.
        ''' </summary>
        Public Function GetYearEmployeeShare(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PMFirstDate As Date, FirstDateOfYear As Date, DeductionCode As String) As Decimal

            Dim DeductionPrst As New MonthlyPayrollDeductionPrst(DataContext)
            Dim MonthPrst As New PayrollMonthPrst(DataContext)

            ' The group join with DefaultIfEmpty is a left join, but the Where clause yields False
            ' when no payroll month matched, so deductions without a month row are dropped. A null
            ' CalculatedAmount counts as 0.
            Dim EmployeeYearDeductions = (From MD In DeductionPrst.GetAll
                                          Group Join PM In MonthPrst.GetAll
                                          On MD.ClusterCode Equals PM.ClusterCode And
                                          MD.PropertyCode Equals PM.PropertyCode And
                                          MD.PayMonth Equals PM.PayMonth
                                          Into Group
                                          From P In Group.DefaultIfEmpty
                                          Where MD.ClusterCode = ClusterCode And MD.PropertyCode = PropertyCode And MD.EmployeeNumber = EmployeeNumber And MD.DeductionCode = DeductionCode And If(P IsNot Nothing, P.FirstDate >= FirstDateOfYear And P.FirstDate <= PMFirstDate, False)
                                          Select New With {.CalculatedAmount = If(MD.CalculatedAmount.HasValue, MD.CalculatedAmount.Value, 0)}).ToList
            Dim YearEmployeeShare As Decimal
            ' When no rows match, the result is 0.
            If EmployeeYearDeductions.Count > 0 Then
                YearEmployeeShare = EmployeeYearDeductions.Sum(Function(x) x.CalculatedAmount)
            Else
                YearEmployeeShare = 0
            End If
            Return YearEmployeeShare
        End Function


        ''' <summary>
        ''' Uses the same query and date range as GetYearEmployeeShare but sums EmployerShareAmount,
        ''' with null counting as 0. Keep both queries in step if the join or the date filter
        ''' changes.
        ''' </summary>
        Public Function GetYearEmployerShare(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PMFirstDate As Date, FirstDateOfYear As Date, DeductionCode As String) As Decimal

            Dim DeductionPrst As New MonthlyPayrollDeductionPrst(DataContext)
            Dim MonthPrst As New PayrollMonthPrst(DataContext)

            Dim EmployeeYearDeductions = (From MD In DeductionPrst.GetAll
                                          Group Join PM In MonthPrst.GetAll
                                          On MD.ClusterCode Equals PM.ClusterCode And
                                          MD.PropertyCode Equals PM.PropertyCode And
                                          MD.PayMonth Equals PM.PayMonth
                                          Into Group
                                          From P In Group.DefaultIfEmpty
                                          Where MD.ClusterCode = ClusterCode And MD.PropertyCode = PropertyCode And MD.EmployeeNumber = EmployeeNumber And MD.DeductionCode = DeductionCode And If(P IsNot Nothing, P.FirstDate >= FirstDateOfYear And P.FirstDate <= PMFirstDate, False)
                                          Select New With {.EmployerShareAmount = If(MD.EmployerShareAmount.HasValue, MD.EmployerShareAmount.Value, 0)}).ToList
            Dim YearEmployerShare As Decimal
            If (EmployeeYearDeductions.Count > 0) Then
                YearEmployerShare = EmployeeYearDeductions.Sum(Function(x) x.EmployerShareAmount)
            Else
                YearEmployerShare = 0
            End If
            Return YearEmployerShare
        End Function

#End Region

#End Region

#Region "Get DataSource"


        ''' <summary>
        ''' Throws ReportException before any data is queried if the filters are incomplete.
        ''' Otherwise it returns a collection that holds exactly one data set, the YTD deduction
        ''' rows.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New ReportException
            End If
            Dim DSCollection As New List(Of System.Collections.IEnumerable)
            Dim YTDDeductionDS As List(Of YTDDeductionView) = GetYTDDeductionDS()
            DSCollection.Add(YTDDeductionDS)
            Return DSCollection
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' A report needs cluster, property, session, a pay month that CheckPayMonth
                ' accepts, and a deduction code. Reading DeductionCode here triggers its lazy
                ' lookup from the filter criteria.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse (String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth)) OrElse String.IsNullOrEmpty(DeductionCode) Then
                    Return False
                End If
                Return True
            End Get
        End Property


#End Region

#Region "Constructor"
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#End Region

#Region "General Information"

#Region "Report Loading"

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored layout bytes for the YTD deduction report.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.YTDDeductionReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property
#End Region

#Region "Processing Method"

        ''' <summary>
        ''' The panel names are strings, so they must match the panel names in the layout that
        ''' LoadReport returns. Two header panels are registered for each of the detailed and
        ''' summarized views, and one data panel for the detailed view.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim PanelsGroup As New Dictionary(Of ReportControlType, List(Of String))
            PanelsGroup.Item(ReportControlType.DetailedHeader) = New List(Of String)
            PanelsGroup.Item(ReportControlType.SummarizedHeader) = New List(Of String)
            PanelsGroup.Item(ReportControlType.DetailedData) = New List(Of String)

            PanelsGroup.Item(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            PanelsGroup.Item(ReportControlType.DetailedHeader).Add("DetailHeaderPanel2")
            PanelsGroup.Item(ReportControlType.DetailedData).Add("DetailDataBandPanel")

            PanelsGroup.Item(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")
            PanelsGroup.Item(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel2")


            ' The processing method is built on this panel map. Its grouping lines up with the
            ' three admin-unit levels registered in RegisterGroupingOptions.
            Return New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(PanelsGroup)
        End Function

#End Region

#Region "Filter Criteira"

        Public Overrides Sub RegisterDateOptions()
            ' Pay month is the only date selection. AcceptDateOutsidePeriod is set so the selected
            ' month is not limited to the current period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The options are bit flags combined with Or. They allow grouping by three admin-unit
            ' levels and by employee.
            Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Employee types and admin units can be multi-selected, combined as flags.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
        End Sub


        Public Overrides Sub RegisterOptions()
            RegisterDefualtOptions(FilterCriteiraObj)
            ' Adds Hijri dates on top of the default options.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub


        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employees can be sorted by number or by name.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub


#End Region

#Region "Sub Titles"

        ''' <summary>
        ''' The first subtitle describes the chosen employee types.
        ''' </summary>
        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                ' The second subtitle describes document status and employee status.
                Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property


#End Region

#End Region

    End Class

End Namespace
