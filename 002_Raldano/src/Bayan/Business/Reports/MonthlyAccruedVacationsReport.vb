' Builds a monthly accrued-vacations report in payroll mode for one pay month, with one data set
' of MonthlyAccruedVacationView rows. getDatasource runs only after ValidFilters passes; otherwise
' it throws a ReportException. The Register* overrides fill the shared FilterCriteiraObj with the
' choices the user can make: pay month, admin-unit and employee grouping, multi-selections
' including accrued vacation types only, and sorting. GetProcessMethod returns a cross-tab
' processor that sums VacationAmount, and the title properties add the pay month and the selected
' employee types and document status.
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Core
Imports Raldano.Bayan.Business.Reports.ReportViews


Namespace Bayan.Business.Reports

    Partial Public Class MonthlyAccruedVacationsReport
        Inherits BayanReportBase

        ''' <summary>
        ''' Both constants are passed as the text "1" in the second and third slots of the
        ''' aggregation entry built in GetProcessMethod.
        ''' </summary>
        Private Const NumberFormatType As Integer = 1
        Private Const SumAggregation As Integer = 1

#Region "Data"
        ''' <summary>
        ''' Payroll mode matches the report's dependence on a pay month, which ValidFilters checks.
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' The result always holds exactly one enumerable, the list from
        ''' GetMonthlyAccruedVacationsDS. Checking ValidFilters first means no data query runs with
        ''' incomplete filters.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New Entities.Extensions.ReportException
            End If

            Dim DataSourceList As New List(Of System.Collections.IEnumerable)
            Dim MonthlyAccruedVacationsDS As List(Of MonthlyAccruedVacationView) = GetMonthlyAccruedVacationsDS()
            DataSourceList.Add(MonthlyAccruedVacationsDS)

            Return DataSourceList
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' The filters are valid only when cluster, property and session are all set and
                ' CheckPayMonth accepts PayMonth. For example, a set cluster and property with an
                ' empty SessionID still returns False in the final Else.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) _
               Then
                    Return False

                    'check if session Exist
                ElseIf String.IsNullOrEmpty(SessionID) = False Then
                    ' The pay month is checked only once a session exists.
                    If CheckPayMonth(PayMonth) = False Then
                        Return False

                    End If
                Else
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

#Region "Report View"

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get

        End Property

        ''' <summary>
        ''' The report layout is loaded as bytes keyed by the same ReportEnum value that
        ''' ReportMainTitle uses.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.MonthlyAccruedVacations)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' the process method is used to set the report structure and to reprocess the report data
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim aggretionList As New List(Of String())
            ' One aggregation entry is built as {column name, format type, aggregation, format
            ' expression}, so VacationAmount is the only aggregated column, and it is shown with
            ' the number format expression.
            aggretionList.Add(New String() {"VacationAmount", NumberFormatType.ToString(), SumAggregation.ToString(), Helper.GetStringFormatExpression(Framework.Helper.StringFormatEnum.NumberFormat, Nothing)})

            ' The aggregation list is handed to a cross-tab processor with three grouping levels
            ' and an employee level, which matches the four flags registered in
            ' RegisterGroupingOptions.
            Return New Framework.ThreeLevelAndEmployeeCrossTab(aggretionList, True)
        End Function

#End Region

#Region "User Interface"

        Public Overrides Sub RegisterDateOptions()
            ' This is the only date selection, the pay month, enabled and accepting months
            ' outside the period.
            FilterCriteiraObj.DateSelectionList.Add(New Framework.FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        ''' <summary>
        ''' The four group-by flags are OR-combined into a single value.
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()
            RegisterGroupOptions(FilterCriteiraObj,
                GroupByOptions.AdminUnitFirstLevel Or
                GroupByOptions.AdminUnitSecondLevel Or
                GroupByOptions.AdminUnitThirdLevel Or
                GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()

            FilterCriteiraObj.MultiSelectionList.Add(New Framework.DataSourceSelection(Of MultiSelectionArrays, Entities.Extensions.AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.AdminUnits))
            FilterCriteiraObj.MultiSelectionList.Add(New Framework.DataSourceSelection(Of MultiSelectionArrays, Entities.Extensions.AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.Employees))
            FilterCriteiraObj.MultiSelectionList.Add(New Framework.DataSourceSelection(Of MultiSelectionArrays, Entities.EmployeeType)(MultiSelectionArrays.EmployeeTypes))
            ' The vacation-type choices are narrowed to types with Accrued set. The displayed
            ' field switches to the alternate name when DisplayAlternateNames is on, and the
            ' selected value is the String VacationTypeCode.
            FilterCriteiraObj.MultiSelectionList.Add(New Framework.DataSourceSelection(Of MultiSelectionArrays, Entities.VacationType)(MultiSelectionArrays.VacationTypes, Nothing, ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.Accrued).ToList, IIf(DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName"), "VacationTypeCode", GetType(String)))
        End Sub

        Public Overrides Sub RegisterOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            AddEmployeeStatusOption()

            ' The report-view option is typed by ReportType and is added after the employee-status
            ' option.
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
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

#End Region

#Region "Titles"

        ''' <summary>
        ''' The main title adds the pay-month detail to the report name.
        ''' </summary>
        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.MonthlyAccruedVacations, MainTitleDetailPartEnum.PayMonth)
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

#End Region


    End Class

End Namespace
