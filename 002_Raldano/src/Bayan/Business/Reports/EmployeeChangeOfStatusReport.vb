' Produces the employee change-of-status report from career-movement data within the
' BayanReportBase framework. The Register* overrides add several things to FilterCriteiraObj:
' from, to and pay-month dates with a show-only-in-this-month flag, three admin-unit levels plus
' employee grouping, multi-selection, hide-salaries and Hijri options, and sorting. ValidFilters,
' the title properties and RegisterVariables read these back. getDatasource runs only after
' ValidFilters passes and returns the one GetCareerMovementDS dataset. GetProcessMethod supplies a
' currency and three-level-grouping processor whose header height is 1. RegisterVariables passes
' the hide-salaries flag, currency format, sort-by-code flag and one movement type to the report
' template.
#Region "Imports"
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Base.Constants
Imports Raldano.Bayan.Base.StimulsoftFunctions
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Reports.ReportsManager
Imports Raldano.Bayan.Business.Reports

#End Region

Namespace Bayan.Business.Reports
Partial Public Class EmployeeChangeOfStatusReport
    Inherits BayanReportBase

#Region "Validation"

    ''' <summary>
    ''' Requires cluster, property and session codes and a pay month accepted by CheckPayMonth.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then Return False

            If String.IsNullOrEmpty(SessionID) Then Return False

            ' The pay-month check always runs, even when show-only-in-this-month is off and the
            ' title uses the from/to dates.
            If Not CheckPayMonth(PayMonth) Then Return False

            Return True
        End Get
    End Property

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

#End Region

#Region "Data"
    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Invalid filters raise a ReportException before any data is queried.
        If Not ValidFilters Then Throw New Extensions.ReportException()

        Dim datasource = New List(Of IEnumerable)

        datasource.Add(GetCareerMovementDS())

        Return datasource
    End Function

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

 

#End Region

#Region "Report"

    Public Overrides Function LoadReport() As Byte()
        Return GetReprot(ReportEnum.EmployeeChangeOfStatus)
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' dic stays Nothing, so the processor is built without a control-type dictionary.
        Dim dic As Dictionary(Of ReportControlType, List(Of String)) = Nothing
        Dim cellSizeObject As CellSize

        Dim processObj As New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(dic)
        ' Starts from the default cell sizes of the current style and changes only HeaderHeight.
        ' Every other size keeps its style default.
        cellSizeObject = CellSize.GetDefualt(GetStyle)
        cellSizeObject.HeaderHeight = 1

        processObj.CellSizeObject = cellSizeObject

        Return processObj
    End Function

    Public Overrides Sub RegisterDateOptions()


        ' From, to and pay month all accept dates outside the period and start with no value.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ToDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        ' The flag defaults to True, so by default ReportMainTitle shows the pay month rather than
        ' the from/to range.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ShowOnlyInThisMonth, True))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
   Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' Default options are registered first, and HideSalaries and HijriDates are appended after
        ' them.
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideSalaries)

        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' StartDate is registered first among the three sorting choices.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.StartDate)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' A title shows either the pay month or the from/to range, following the same flag
            ' registered in RegisterDateOptions.
            If Helper.GetShowOnlyForThisMonth(FilterCriteiraObj) Then
                Return GetReportMainTitle(ReportEnum.EmployeeChangeOfStatus, MainTitleDetailPartEnum.PayMonth)
            Else
                Return GetReportMainTitle(ReportEnum.EmployeeChangeOfStatus, MainTitleDetailPartEnum.FromToDate)
            End If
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

    Public Overrides Sub RegisterVariables()
        ' Stored as a Boolean that the template can test directly.
        ReportVariables.Add("HideSalaries", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries))

        ' The format is built from the master currency's decimal count, so amounts show as many
        ' decimals as that currency defines.
        ReportVariables.Add("CurrencyFormat", Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, MasterCurrency.CurrencyDecimals))

        ' True only when employee number is the chosen sort. StartDate or EmployeeName gives
        ' False.
        ReportVariables.Add("SortByCode", Helper.GetSortByOption(FilterCriteiraObj) = ReportSortingOption.EmployeeNumber)

        ' Only the first selected movement type reaches the report. For example, a selection of
        ' {4, 7} passes 4, and an empty selection passes 0.
        Dim Movements = Helper.GetMovementTypesList( FilterCriteiraObj, Lexicon.GetLexiconText("MovementType"))
        If Movements.Count = 0 Then
            ReportVariables.Add("MovementType",  0)
        Else
            ReportVariables.Add("MovementType", Movements(0))
        End If

    End Sub
#End Region
End Class
End Namespace
