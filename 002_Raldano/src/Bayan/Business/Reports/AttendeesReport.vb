' Defines a report that plugs into BayanReportBase through overrides and builds its only data set
' from GetAttendancInDayDS. The base class is expected to call the Register* overrides to fill
' FilterCriteiraObj with the filter, grouping, sorting and print choices this report offers.
' getDatasource first checks ValidFilters, which needs a cluster and a property code, then wraps
' the data set in a one-item list. GetProcessMethod maps band panel names to header and detail
' control types for a processing method that groups by three unit levels and occupation and sorts
' by employee.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities.Common
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.AccessControl
Imports System.Data.Entity
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.Reports
Partial Public Class AttendeesReport
    Inherits BayanReportBase


    ''' <summary>
    ''' Today is read again on every access and has no time part, so two reads on either side of
    ''' midnight return different dates.
    ''' </summary>
    Public ReadOnly Property DateOfDay As Date
        Get
            Return Today
        End Get
    End Property


    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR

        End Get
    End Property

    ''' <summary>
    ''' On invalid filters this throws ReportException before any data is fetched. Otherwise it
    ''' returns a list holding exactly one enumerable.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of IEnumerable)
        Dim li = New List(Of IEnumerable)

        If Not ValidFilters Then
            Throw New ReportException()
        End If


        Dim _print = GetAttendancInDayDS()
        li.Add(_print)

        Return li
    End Function
    ''' <summary>
    ''' Both codes must be non-empty. For example, ClusterCode "A" with an empty PropertyCode gives
    ''' False, so getDatasource throws.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If [String].IsNullOrEmpty(ClusterCode) OrElse [String].IsNullOrEmpty(PropertyCode) Then
                Return False
            End If


            Return True
        End Get
    End Property
    Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The layout bytes are looked up with the same ReportEnum.AttendeesReport key that
    ''' ReportMainTitle uses.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AttendeesReport)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property


    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Every key gets a list before any Add, because reading a missing key through the
        ' Dictionary indexer throws KeyNotFoundException. MainHeaderDataBandPanel is then
        ' registered under both the detailed and the summarized header.
        Dim ControlBands As New Dictionary(Of ReportControlType, List(Of String))()
        ControlBands(ReportControlType.DetailedHeader) = New List(Of String)()
        ControlBands(ReportControlType.SummarizedHeader) = New List(Of String)()
        ControlBands(ReportControlType.DetailedData) = New List(Of String)()

        ControlBands(ReportControlType.DetailedData).Add("DetailDataBandPanel")
        ControlBands(ReportControlType.DetailedHeader).Add("MainHeaderDataBandPanel")
        ControlBands(ReportControlType.SummarizedHeader).Add("MainHeaderDataBandPanel")

        Dim ProcessMethod As BaseProcessingMethod = New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod(ControlBands)
        Return ProcessMethod
    End Function

    ''' <summary>
    ''' Left empty, so this report adds no date options to FilterCriteiraObj.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The five GroupByOptions flags are combined with Or into one value. They match the
        ' three-level, occupation and employee grouping named by the processing method in
        ' GetProcessMethod.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Occupation Or GroupByOptions.Employee)

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Or-combined flags enable multi-selection of both employee types and admin units.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub

    Public Overrides Sub RegisterOptions()
        RegisterDefualtOptions(FilterCriteiraObj)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()
        ' The report view option is registered with ReportType as its type argument, alongside the
        ' employee status option added just before it.
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' The two sorting choices are added in this order, employee number first and then employee
        ' name.
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return CStr(GetReportMainTitle(ReportEnum.AttendeesReport, MainTitleDetailPartEnum.None))
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property

End Class

End Namespace
