' Builds the monthly overtime report on top of DaltedexReportBase, working from payroll filters.
' The many Register overrides fill FilterCriteiraObj with the date, grouping, multi-selection,
' sorting and other options that users may choose. RegisterVariables turns those selections into
' named Boolean flags. getDatasource runs only after ValidFilters confirms that the cluster,
' property, session and pay month are present. It then returns the overtime data set.
' GetProcessMethod tells the processing step which panels act as headers and data bands.
Imports System.Collections.Generic
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Constants
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyOvertimeReport
    Inherits DaltedexReportBase


    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    ''' <summary>
    ''' Returns a list with exactly one element, the monthly overtime data set, so callers that
    ''' index the data sources find it at position zero.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Throws instead of returning an empty list, so incomplete filters never reach the data
        ' query.
        If Not ValidFilters Then
            Throw New ReportException
        End If

        Dim result = New List(Of IEnumerable)


        Dim DS = GetMonthlyOvertimeDS()
        result.Add(DS)


        Return result
    End Function

   

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure. The cluster and property codes
    ''' come first, then the session ID, then the pay month as judged by CheckPayMonth.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then
                Return False
            End If

            If String.IsNullOrEmpty(SessionID) Then
                Return False
            End If

            If Not CheckPayMonth(PayMonth) Then
                Return False
            End If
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
        Return GetReprot(Raldano.Daltedex.Reports.ReportEnum.MonthlyOvertimeReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Maps each control type to the names of the panels that play that role. The processing method
    ''' receives the map whole. Only the detailed header, summarized header and detailed data types
    ''' get entries here.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim sections = New Dictionary(Of ReportControlType, List(Of String))
        sections(ReportControlType.DetailedHeader) = New List(Of String)
        sections(ReportControlType.SummarizedHeader) = New List(Of String)
        sections(ReportControlType.DetailedData) = New List(Of String)

        sections(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
        sections(ReportControlType.DetailedData).Add("DetailDataBandPanel")
        sections(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")


        Return New ThreeLevelAndCurrencyAndDocumentGroupingAndEmployeeSortingReportProcessingMethod(sections)

    End Function

    Public Overrides Sub RegisterDateOptions()
        ' Offers the current pay month as the only date choice. AcceptDateOutsidePeriod lets dates
        ' outside that period through.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.CurrentPayMonth,
                                                                                          Nothing,
                                                                                          New ReportAttributes With {.AcceptDateOutsidePeriod = True, _
                                                                                                                     .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The grouping choices are joined with Or into a single flags value, so all five are
        ' offered together in one call.
        RegisterGroupOptions(FilterCriteiraObj, _
                             GroupByOptions.AdminUnitFirstLevel Or _
                             GroupByOptions.AdminUnitSecondLevel Or _
                             GroupByOptions.AdminUnitThirdLevel Or _
                             GroupByOptions.Employee Or _
                             GroupByOptions.Document)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or _
                                             MultiSelectionArrays.AdminUnits)

    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()

        ' Adds the report view choice, which RegisterVariables later reads through GetReportView
        ' to work out SummaryByEmployee.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)

        Helper.AddOtherOptionsToFilterCriteiraObj(Of OvertimeOption)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)


        AddEmployeeStatusOption()


        Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)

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

    Public Overrides Sub RegisterVariables()
        ' An unset sorting or grouping option becomes the type's default value through
        ' GetValueOrDefault instead of throwing, and the comparison then decides the flag.
        ReportVariables.Add("SortByCode", (Helper.GetSortByOption(FilterCriteiraObj).GetValueOrDefault() = ReportSortingOption.EmployeeNumber))
        ReportVariables.Add("GroupByDocument", (Helper.GetGroupByOption(FilterCriteiraObj).GetValueOrDefault() = GroupByOptions.Document))
        ' True only when the view is Summarized and the grouping is Employee. For example,
        ' Summarized with Document grouping gives False here, while GroupByDocument is True.
        ReportVariables.Add("SummaryByEmployee", ((Helper.GetReportView(FilterCriteiraObj) = ReportType.Summarized) And (Helper.GetGroupByOption(FilterCriteiraObj).GetValueOrDefault() = GroupByOptions.Employee)))
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title names the monthly overtime report and adds the pay month as its
            ' detail part.
            Return GetReportMainTitle(ReportEnum.MonthlyOvertimeReport, MainTitleDetailPartEnum.PayMonth)


        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

    ''' <summary>
    ''' Turns on the signature section. The SignatureOptions check list registered in
    ''' RegisterOtherOptions goes with it.
    ''' </summary>
    Public Overrides ReadOnly Property LoadSignatures As Boolean
        Get
            Return True
        End Get
    End Property

End Class
End Namespace
