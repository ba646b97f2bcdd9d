' Builds the absentees-in-a-period report in HR filter mode. Each Register* override fills
' FilterCriteiraObj with the date ranges, grouping levels, selections, options and sort keys
' offered to the user, and RegisterVariables reads the chosen GroupByDate option back into
' ReportVariables. At run time, getDatasource works only when ValidFilters holds, and it wraps the
' rows from GetAbsenteesInAPeriodDS as the single data set. LoadReport supplies the stored layout,
' and GetProcessMethod names the three panels that the three-level grouping and employee-sorting
' processor works on.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Utilities = Raldano.Bayan.Base.Utilities

Namespace Bayan.Business.Reports
Partial Public Class AbsentessInaPeriodReport
    Inherits BayanReportBase

#Region "Override"

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    ''' <summary>
    ''' Returns a list holding exactly one data set, the absentee rows, at index 0. A
    ''' ReportException is thrown first when ValidFilters is False, so the absentee query never runs
    ''' without a cluster, property, session or date bound.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then Throw New ReportException

        Dim DataSource As New System.Collections.Generic.List(Of System.Collections.IEnumerable)
        Dim Absentees As Generic.List(Of AbsenteesInaPeriodView) = GetAbsenteesInAPeriodDS()

        DataSource.Add(Absentees)

        Return DataSource
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' All five values are required: ClusterCode, PropertyCode and SessionID must be
            ' non-empty, and FromDate and ToDate must both have values. For example, with the
            ' codes and session set, FromDate set and ToDate Nothing, the last group is True and
            ' the property returns False.
            If (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode)) OrElse (String.IsNullOrEmpty(SessionID)) OrElse (Not FromDate.HasValue OrElse Not ToDate.HasValue) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

#End Region

#Region "Constructors"

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

#End Region

#Region "Report Loading"

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AbsentessInaPeriod)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        ' Each key gets its own empty list before any Add, because reading a missing key through
        ' the Dictionary indexer throws KeyNotFoundException.
        Dim IDList As New Dictionary(Of ReportControlType, List(Of String))
        IDList(ReportControlType.DetailedHeader) = New List(Of String)
        IDList(ReportControlType.SummarizedHeader) = New List(Of String)
        IDList(ReportControlType.DetailedData) = New List(Of String)

        ' Each panel type gets one control ID, and these IDs are what the processing method
        ' receives for the detail data, detail header and summarized header bands.
        IDList(ReportControlType.DetailedData).Add("DetailDataBandPanel")
        IDList(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
        IDList(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")

        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(IDList)


    End Function
#End Region

#Region "Filter Criteira Registration"

#Region "Date Options"
    Public Overrides Sub RegisterDateOptions()
        ' Only this week and this month are offered, and both are enabled and accept dates outside
        ' the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ThisWeek, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ThisMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))

    End Sub
#End Region

#Region "Grouping"
    Public Overrides Sub RegisterGroupingOptions()
        ' The four GroupByOptions flags are combined with Or into one value, allowing grouping by
        ' up to three admin unit levels and by employee.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
#End Region

#Region "Multi Selection"
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub
#End Region

#Region "Options"
    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.IncludeUnApprovedVacations)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.RepeatEmployeeInAllRecords)
        ' GroupByDate registered here is the option that RegisterVariables later reads into the
        ' GroupByDate report variable.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.GroupByDate)

    End Sub

#End Region

#Region "Listing"

    Public Overrides Sub RegisterOtherOptions()
        ' The employee status option is registered with FilterModeEnum.TK passed explicitly, and
        ' the report view choice is taken from the ReportType enum.
        AddEmployeeStatusOption(FilterModeEnum.TK)

        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
    End Sub
#End Region

#Region "Printing"
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
#End Region

#Region "Sort and Group"
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
#End Region

#Region "Sorting"
    Public Overrides Sub RegisterSortingOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
#End Region

#Region "Variables"
    Public Overrides Sub RegisterVariables()
        ' Stores whether the GroupByDate option is selected under the name GroupByDate, so the
        ' variable follows the user's choice for the option registered in RegisterOptions.
        ReportVariables.Add("GroupByDate", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.GroupByDate))

    End Sub

#End Region

#End Region

#Region "Titles"

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(ReportEnum.AbsentessInaPeriod, MainTitleDetailPartEnum.FromToDate)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.EmployeesStatus)

        End Get
    End Property

#End Region

End Class
End Namespace
