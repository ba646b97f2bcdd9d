' Builds the attendance cards report in TK filter mode, both as a built-in report and as a
' customizable one. getDatasource checks ValidFilters and then returns two data sets in order: the
' attendance card rows, and the employee details built by GetEmployeeDataSource. For
' customization, GetCustomDatasource pairs an AttendanceCard source with an EmployeeBasicDetails
' source, both sharing the lazily built FilterView, and GetCustomRelationList links them on the
' employee key columns. The Register* overrides fill FilterCriteiraObj with the offered filters,
' RegisterVariables turns the choices into report variables, and no processing method is supplied.
Imports Raldano.Bayan.Base
Imports System.Linq
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.HR
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Business

Namespace Bayan.Business.Reports
Partial Public Class AttendanceCardsReport
    Inherits TimeKeepingBase

#Region "Overrides"
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.TK

        End Get
    End Property

    Public Overrides ReadOnly Property ReportID As Entities.Extensions.Constants.ReportType
        Get
            Return Entities.Extensions.Constants.ReportType.AttendanceCardsReport

        End Get
    End Property
    Public Overrides ReadOnly Property AllowCustomization As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Names the data set after the runtime type name of AttendanceCard. An instance is created
    ''' only to read GetType().Name, and this is the only name listed.
    ''' </summary>
    Public Overrides ReadOnly Property DataSetNames As System.Collections.Generic.List(Of String)
        Get
            Dim ds As New Generic.List(Of String)
            Dim t As New Views.BuiltIn.TimeKeeping.AttendanceCard
            ds.Add(t.GetType().Name)

            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Loads employees, occupations and grades for the current cluster and property, then joins
    ''' them into employee detail rows limited by a filter view. ToList materializes the result so
    ''' that the admin unit step below works on a concrete list.
    ''' </summary>
    Private Function GetEmployeeDataSource() As List(Of Views.BuiltIn.HR.Employee)
        Dim e = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim occ = ST.GetOccupations(ClusterCode, PropertyCode)
        Dim gra = ST.GetGrades(ClusterCode, PropertyCode)

        Dim lg As List(Of Views.BuiltIn.HR.Employee) = FunctionsModule.GetEmployeeBasicDetails(e, occ, gra, GetFilterView(True)).ToList

        ' No result is assigned here: lg is passed in and then returned as is, so whatever admin
        ' unit data this step adds must be written into that same list.
        FunctionsModule.ApplyThreeLevelAdminUnitView(Of Views.BuiltIn.HR.Employee)(ST, ClusterCode, PropertyCode, lg)

        Return lg

    End Function

    ''' <summary>
    ''' Order matters: index 0 holds the attendance card rows and index 1 the employee rows. Nothing
    ''' is queried when ValidFilters is False, because the ReportException is thrown first.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New Entities.Extensions.ReportException
        End If
        Dim DataSource As New System.Collections.Generic.List(Of System.Collections.IEnumerable)

        Dim data = GetAttendanceCardDataSource()
        Dim em = GetEmployeeDataSource()

        DataSource.Add(data)
        DataSource.Add(em)

        Return DataSource
    End Function

    ''' <summary>
    ''' Built once, on the first read, through GetFilterView() and cached in _FilterView, so both
    ''' custom data sources below receive the same query object. GetEmployeeDataSource calls
    ''' GetFilterView(True) directly and does not use this cache.
    ''' </summary>
    Public ReadOnly Property FilterView() As IQueryable(Of FilterView)
        Get
            If _FilterView Is Nothing Then
                _FilterView = GetFilterView()
            End If
            Return _FilterView
        End Get
    End Property
    Private _FilterView As IQueryable(Of FilterView)

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Requires ClusterCode, PropertyCode and SessionID to be non-empty and FromDate and
            ' ToDate both to have values. A missing ToDate alone is enough to return False.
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
        Return Functions.GetReprot(ReportEnum.AttendanceCardsReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so this report names no panel IDs for a processing method, unlike reports
    ''' that build an ID dictionary.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        Return Nothing
    End Function
#End Region

#Region "Filter Criteira Registration"

#Region "Date Options"
    Public Overrides Sub RegisterDateOptions()
        ' Offers the previous day as well as this week and this month, and each of the three
        ' accepts dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PreviousDay, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ThisWeek, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ThisMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
#End Region

#Region "Grouping"
    Public Overrides Sub RegisterGroupingOptions()
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
#End Region

#Region "Multi Selection"
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Adds single-employee and occupation selection to the employee type and admin unit lists,
        ' all combined into one flags value with Or.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub
#End Region

#Region "Options"
    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.IncludeUnApprovedVacations)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.RepeatEmployeeInAllRecords)
        ' RepeatEmployeeInAllRecords registered here is read back by RegisterVariables through
        ' Helper.GetRepeatEmployeeInAllRecords.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ManualAttendanceRecordsOnly)
    End Sub

#End Region

#Region "Listing"

    Public Overrides Sub RegisterOtherOptions()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        AddEmployeeStatusOption()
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

#End Region

#Region "Titles"

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(ReportEnum.AttendanceCardsReport, MainTitleDetailPartEnum.FromToDate)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

#End Region

#Region "Variables"
    ''' <summary>
    ''' Each Add helper puts its variables into ReportVariables from the current filter choices, and
    ''' the last line adds the repeat-employee setting by name.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        AddDisplayAlternateNamesVariable()
        AddEmployeeNamesModeVariable()
        AddSortByEmployeeNumberVariable()
        AddSortGroupByEmployeeNumberVariable()
        AddUseMultiCurrencyVariable()
        AddGroupByVariable()
        AddSummarizedVariable()
        AddDateAndTimeFormatVeriables()
        AddMasterCurrencyFormatVeriables()
        ReportVariables.Add("RepeatEmployeeInAllRecords", Helper.GetRepeatEmployeeInAllRecords(FilterCriteiraObj))
    End Sub

#End Region

#Region "Custom Report"

    Protected Overrides ReadOnly Property GetCustomDatasource As Generic.List(Of CustomReport.DataSource.Base.Base)
        Get
            Dim ds As New List(Of CustomReport.DataSource.Base.Base)

            ' Both sources get the same FilterView instance, so the attendance card rows and the
            ' employee rows are narrowed by one shared filter query. Only the attendance card
            ' source also receives FilterCriteiraObj and DesignView.
            Dim dsAttendanceCard As New Business.Reports.CustomReport.DataSource.AttendanceCard(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView)
            dsAttendanceCard.FilterView = FilterView
            Dim dsEmployeeBasicDetails As New Business.Reports.CustomReport.DataSource.EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            dsEmployeeBasicDetails.FilterView = FilterView
            ds.Add(dsAttendanceCard)
            ds.Add(dsEmployeeBasicDetails)

            Return ds
        End Get
    End Property


    Protected Overrides ReadOnly Property GetCustomRelationList As Generic.List(Of CustomReport.DataSource.Base.Relation)
        Get

            Dim rd As New List(Of CustomReport.DataSource.Base.Relation)

            ' Employee is the parent and AttendanceCard the child, joined on the same employee key
            ' columns on both sides, so each employee row relates to its attendance card rows.
            rd.Add(New CustomReport.DataSource.Base.Relation With {
                .ParentName = "Employee",
                .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                .ChildName = "AttendanceCard",
                .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns
            })

            Return rd
        End Get
    End Property
    ''' <summary>
    ''' A fixed count of 2 records is used when the custom report is shown in design view.
    ''' </summary>
    Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            Return 2
        End Get
    End Property

#End Region
End Class
End Namespace
