' Defines the employees' last increase report on top of DaltedexReportBase. It tells the base
' class which filter, grouping, sorting, option and print choices to offer, and supplies the
' layout bytes, processing method, titles and data. The Register overrides each add entries to the
' shared FilterCriteiraObj, and RegisterVariables reads a selection back from that same object.
' getDatasource builds data only after ValidFilters passes.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports


    Partial Public Class EmployeesLastIncreaseReport
        Inherits DaltedexReportBase
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Missing filters raise ReportException instead of yielding an empty list, so callers
            ' must handle the exception.
            If Not ValidFilters Then
                Throw New ReportException
            End If

            Dim datasource As System.Collections.Generic.List(Of System.Collections.IEnumerable) = New Generic.List(Of IEnumerable)
            ' The returned list always holds exactly one data source, the result of
            ' GetEmployeesLastIncreaseDS.
            datasource.Add(GetEmployeesLastIncreaseDS())
            Return datasource
        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' All three values must be non-empty, and a Nothing string counts as empty. For
                ' example, set cluster and property codes with an empty SessionID still give
                ' False. Because Or does not short-circuit, all three checks run every time.
                If String.IsNullOrEmpty(ClusterCode) Or String.IsNullOrEmpty(PropertyCode) Or String.IsNullOrEmpty(SessionID) Then Return False
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.EmployeesLastIncreaseReport)

        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' The grouping levels this method handles are the ones registered in
            ' RegisterGroupingOptions: three admin unit levels plus employee.
            Return New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(Nothing)
        End Function

        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The flags are combined with Or into one value, so this single call registers all
            ' four grouping levels.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Employee types and admin units are offered as multi-selection lists in one call,
            ' combined the same way as the grouping flags.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
        End Sub

        Public Overrides Sub RegisterOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)

        End Sub

        Public Overrides Sub RegisterOtherOptions()
            AddEmployeeStatusOption()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)

        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is added before employee name, so the sorting choices are registered
            ' in that order.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub

        Public Overrides Sub RegisterVariables()
            ' The stored value is whether HideSalaries is currently selected in FilterCriteiraObj,
            ' so it reflects the selections present when this runs.
            ReportVariables.Add("HideSalaries", IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries))

        End Sub

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return CStr(GetReportMainTitle(ReportEnum.EmployeesLastIncreaseReport, MainTitleDetailPartEnum.None))
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property
    End Class
End Namespace
