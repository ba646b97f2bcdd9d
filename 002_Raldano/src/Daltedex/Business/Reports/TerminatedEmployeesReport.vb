' Builds the terminated-employees report for the shared report framework by registering the date,
' grouping, sorting, option and print choices, checking that the chosen filters are complete,
' fetching the data and configuring layout and titles. The ShowOnlyForThisMonth flag, read from
' FilterCriteiraObj, switches the report between a pay-month mode and a from/to date mode. That
' switch drives both ValidFilters and ReportMainTitle. getDatasource refuses to run unless
' ValidFilters passes, then wraps the single result set in a list. The Register overrides all
' write into the same FilterCriteiraObj that ShowOnlyForThisMonth and RegisterVariables read.
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports
Imports Raldano.Core.Extensions
Namespace Daltedex.Business.Reports
Partial Public Class TerminatedEmployeesReport : Inherits DaltedexReportBase
#Region "Custom Filter Functionality"
    Public ReadOnly Property ShowOnlyForThisMonth As Boolean
        Get
            ' Evaluated on every access, so it always reflects the current filter criteria rather
            ' than a cached value.
            Return Helper.GetShowOnlyForThisMonth(FilterCriteiraObj)
        End Get
    End Property
#End Region
#Region "Report Properties"

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
#End Region

    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        ' Incomplete filters raise ReportException instead of producing an empty report.
        If Not Me.ValidFilters Then
            Throw New ReportException
        End If
        Dim List As New List(Of System.Collections.IEnumerable)
        ' The framework expects a list of data sets, and this report contributes exactly one.
        Dim response = GetTerminatedEmployeesReport()
        List.Add(response)

        Return List
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Cluster code, property code, session ID and user ID are required in both modes. Only
            ' the period check differs: a valid pay month in this-month mode, or both FromDate and
            ' ToDate otherwise.
            If Me.ShowOnlyForThisMonth Then
                ' UserID = Nothing compares against the type's default value, so for a numeric ID
                ' zero counts as missing.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(Me.SessionID) OrElse Me.UserID = Nothing OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If
            Else
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(Me.SessionID) OrElse Me.UserID = Nothing OrElse Me.FromDate Is Nothing OrElse Me.ToDate Is Nothing Then
                    Return False
                End If
            End If
            Return True
        End Get
    End Property


    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.TerminatedEmployeesReport)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property


    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim groupDic As Dictionary(Of ReportControlType, List(Of String)) = Nothing
        Dim Method As New ThreeLevelGroupingAndEmployeeAndTerminationDateSortingReportProcessingMethod(groupDic)
        ' Starts from the default cell sizes for the current style and overrides only the data row
        ' height.
        Dim CellSizeObject = CellSize.GetDefualt(GetStyle)
        CellSizeObject.DataHeight = 1
        Method.CellSizeObject = CellSizeObject
        Return Method
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' The three relative ranges accept dates outside the period. ShowOnlyInThisMonth is
        ' registered with a positional True instead of an attributes object.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.LastMonth, Attributes:=New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.LastTwoMonths, Attributes:=New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.LastThreeMonths, Attributes:=New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ShowOnlyInThisMonth, True))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or to give three admin-unit levels plus employee, which
        ' matches the three-level grouping and employee sorting method built in GetProcessMethod.
        Me.RegisterGroupOptions(FilterCriteiraObj,
                                GroupByOptions.AdminUnitFirstLevel Or
                                GroupByOptions.AdminUnitSecondLevel Or
                                GroupByOptions.AdminUnitThirdLevel Or
                                GroupByOptions.Employee)

    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub
    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        ' HideSalaries registered here is the option that RegisterVariables later checks.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideSalaries)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

    End Sub
    Public Overrides Sub RegisterOtherOptions()
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Termination date, employee number and employee name are added in that order as the
        ' available sort choices.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.TerminationDate)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
#Region "Titles"
    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The title detail follows the same mode switch as ValidFilters, showing the pay month
            ' in one mode and the from/to dates in the other.
            If Me.ShowOnlyForThisMonth Then
                Return GetReportMainTitle(ReportEnum.TerminatedEmployeesReport, MainTitleDetailPartEnum.PayMonth)
            Else
                Return GetReportMainTitle(ReportEnum.TerminatedEmployeesReport, MainTitleDetailPartEnum.FromToDate)
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Me.GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return Me.GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property
#End Region

    Public Overrides Sub RegisterVariables()
        ' Passes the HideSalaries selection to the report layout as the HideSalary variable.
        ReportVariables.Add("HideSalary", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries))

    End Sub
End Class
End Namespace
