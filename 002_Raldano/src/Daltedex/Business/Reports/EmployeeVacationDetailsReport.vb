' Builds an employee vacation details report for one cluster and property over a required date
' range. getDatasource checks the filters and then wraps the single list from
' GetEmployeeVacationDetailsDS as the report's only data set. The Register overrides fill
' FilterCriteiraObj with the date, grouping, multi-selection, sorting and print choices the report
' offers. The title properties and GetProcessMethod shape how the rendered output is headed and
' processed.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex
Imports Raldano.Daltedex.Persistence.DBContext
Namespace Daltedex.Business.Reports
Partial Public Class EmployeeVacationDetailsReport
    Inherits DaltedexReportBase

    ''' <summary>
    ''' The mode is fixed at TK, whereas the attendance report in this namespace uses HR.
    ''' </summary>
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.TK
        End Get
    End Property

#Region "Data Sources"
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' VB names are case-insensitive, so this reads ValidFilters. Invalid filters throw before
        ' any data is queried.
        If Not validFilters Then
            Throw New ReportException
        End If
        ' The caller always gets a list holding exactly one data set, the vacation list.
        Dim result As New List(Of IEnumerable)
        Dim vacationList = GetEmployeeVacationDetailsDS()
        result.Add(vacationList)
        Return result
    End Function

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' All four values must be present. For example, ClusterCode "C1", PropertyCode "P1",
            ' FromDate set and ToDate Nothing returns False. Or evaluates both string checks, and
            ' OrElse stops at the first date that is Nothing.
            If String.IsNullOrEmpty(ClusterCode) Or String.IsNullOrEmpty(PropertyCode) OrElse FromDate Is Nothing _
                OrElse ToDate Is Nothing Then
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
#Region "Overriden Propreties"
    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Daltedex.Reports.Functions.GetReprot(Daltedex.Reports.ReportEnum.EmployeeVacationDetailsReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' This is the same processor type the attendance report uses, with StartDateDataCell added
        ' to its DataCellList.
        Dim processor = New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod()
        processor.DataCellList.Add(New StartDateDataCell)
        Return processor
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' Three date selections are registered: the range and each of its endpoints. Every one is
        ' enabled and accepts dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromToDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ToDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or into one bitmask, so a single call enables the three
        ' administrative-unit levels plus employee grouping.
        RegisterGroupOptions(FilterCriteiraObj, (GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee))
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Users can narrow the data by employee type, by individual employee and by vacation type.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.Employees Or MultiSelectionArrays.VacationTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()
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

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The FromToDate detail part pairs with the two dates that ValidFilters requires.
            Return GetReportMainTitle(Daltedex.Reports.ReportEnum.EmployeeVacationDetailsReport, MainTitleDetailPartEnum.FromToDate)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            ' The second subtitle uses DocumentStatus, while the attendance report uses
            ' EmployeesStatus.
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

#End Region
End Class
End Namespace
