' Defines a payroll-filtered report of monthly working days on top of BayanReportBase. The
' Register overrides fill FilterCriteiraObj with a pay month date option, three admin-unit levels
' plus employee grouping, employee-type and admin-unit selections, and sorting, print and other
' options. The title properties build their headings from those choices. When data is requested,
' getDatasource checks ValidFilters and throws a ReportException if the check fails, and otherwise
' returns the GetMonthlyWorkingDaysDS rows as its only data set. GetProcessMethod names the layout
' panels that the grouping processing method works with.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.ExtensionMethods

Namespace Bayan.Business.Reports

    Partial Public Class MonthlyWorkingDaysReport
        Inherits BayanReportBase

#Region "Added"
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' Fixed to True, so this report always takes the base class's year-to-date path whatever
        ''' filters are chosen.
        ''' </summary>
        Public Overrides ReadOnly Property YTDBehavior() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Validation runs before any data is fetched, so an incomplete filter set ends in a
            ' ReportException rather than a query.
            If Not ValidFilters() Then
                Throw New Entities.Extensions.ReportException()
            End If

            ' The returned list always holds exactly one entry, the MonthlyWorkingDaysView list,
            ' which therefore sits at index 0.
            Dim result As New System.Collections.Generic.List(Of System.Collections.IEnumerable)

            Dim MMDS As System.Collections.Generic.List(Of MonthlyWorkingDaysView) = GetMonthlyWorkingDaysDS()
            result.Add(MMDS)

            Return result
        End Function
        ''' <summary>
        ''' Returns False when ClusterCode, PropertyCode or SessionID is null or empty, or when
        ''' CheckPayMonth rejects PayMonth. For example, an empty PropertyCode gives False even if
        ''' every other value is set. Because OrElse short-circuits, CheckPayMonth runs only after
        ''' all three strings are non-empty.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse _
                       String.IsNullOrEmpty(SessionID) OrElse (CheckPayMonth(PayMonth) = False) Then
                    Return False
                End If

                Return True
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Class constructor
        ''' </summary>
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.MonthlyWorkingDays)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim ControlsList As New System.Collections.Generic.Dictionary(Of ReportControlType, System.Collections.Generic.List(Of String))
            ' Each key gets its list before any Add, because reading a missing key through the
            ' Dictionary indexer throws KeyNotFoundException.
            ControlsList(ReportControlType.DetailedHeader) = New System.Collections.Generic.List(Of String)
            ControlsList(ReportControlType.SummarizedHeader) = New System.Collections.Generic.List(Of String)
            ControlsList(ReportControlType.DetailedData) = New System.Collections.Generic.List(Of String)

            ' Both header control types get two panels each, while detailed data gets one; the
            ' names must match panels in the loaded layout.
            ControlsList(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            ControlsList(ReportControlType.DetailedHeader).Add("DetailHeaderPanel2")
            ControlsList(ReportControlType.DetailedData).Add("DetailDataBandPanel")

            ControlsList(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")
            ControlsList(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel2")

            ' The map goes to a processing method for currency, three grouping levels and employee
            ' sorting, which fits the three admin-unit levels registered for grouping.
            Return (New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(ControlsList))
        End Function

        Public Overrides Sub RegisterDateOptions()

            ' The pay month may lie outside the current pay period; the YTD sums run from January
            ' of its year up to it.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, _
                                                New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The flags are joined with a bitwise Or, so a single value carries all four grouping
            ' choices.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.RegisterDefualtOptions(FilterCriteiraObj)
            ' The Hijri dates option is added after the default options are registered.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The report view choice is typed by ReportType, and the employee status option is
            ' added after it.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is registered before employee name.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title is built from this report's enum value together with the selected
                ' pay month.
                Return CStr(GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.MonthlyWorkingDays, MainTitleDetailPartEnum.PayMonth))
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2() As String
            Get
                ' This subtitle covers both document status and employee status.
                Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property
    End Class

End Namespace
