' Builds a dependants-by-age HR report on top of BayanReportBase. The Register* overrides put
' grouping, multi-selection, Hijri-date, report-view, employee-status and rank-step options into
' FilterCriteiraObj, and the other members read those choices back. getDatasource checks
' ValidFilters first, which needs cluster, property and session codes plus a positive RankStep,
' and then returns the single GetDependantsByAgeDS dataset. GetProcessMethod picks a hierarchy row
' from the chosen report view and passes it to an EmployeeAndDependantCrossTab. RankStep is read
' once from the filter criteria and cached for the life of the object.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Base.Constants
Imports Raldano.Bayan.Base.StimulsoftFunctions
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Reports.ReportsManager
Imports Raldano.Bayan.Resources


Namespace Bayan.Business.Reports

Partial Public Class DependantsByAge
    Inherits BayanReportBase
    ''' <summary>
    ''' Nothing means the step has not been read yet. After the first read, later changes to
    ''' FilterCriteiraObj are not seen by this instance.
    ''' </summary>
    Dim _RankStep As Integer? = Nothing
    Public ReadOnly Property RankStep As Integer
        Get
            ' Passes the same lexicon text that RegisterOtherOptions uses as the label of the
            ' RankStep option, so the two calls should use the same key.
            If Not _RankStep.HasValue Then _RankStep = Helper.GetRankStep(FilterCriteiraObj, Lexicon.GetLexiconText("RankStep"))
            Return _RankStep
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Stops the dataset query from running on incomplete filters; the caller gets a
        ' ReportException instead of a partial or empty list.
        If Not ValidFilters Then Throw New ReportException()

        Dim datasource = New List(Of IEnumerable)

        ' The list holds exactly one data source, at index 0.
        datasource.Add(GetDependantsByAgeDS())

        Return datasource
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then Return False
            If String.IsNullOrEmpty(SessionID) Then Return False

            ' Zero and negative steps are rejected. Validation is usually where RankStep is first
            ' read, so this line also fills the cache.
            If RankStep <= 0 Then Return False


            Return True
        End Get
    End Property

    Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides Function LoadReport() As Byte()
        Return GetReprot(ReportEnum.DependantsByAgeReport)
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
        Dim ReportView = Helper.GetReportView(FilterCriteiraObj)
        Dim HierarchyDataList As New System.Collections.Generic.List(Of String())

        ' In the Detailed view only the third slot is set, to "3". Any other view gets "Amount",
        ' "5", 1 and "D", and the Integer 1 is stored in the String array as "1".
        If ReportView = ReportType.Detailed Then
            HierarchyDataList.Add(New String(3) {Nothing, Nothing, (3).ToString(), Nothing})
        Else
            HierarchyDataList.Add(New String(3) {"Amount", (5).ToString(), 1, "D"})
        End If

        Return New EmployeeAndDependantCrossTab(HierarchyDataList)
    End Function

    ''' <summary>
    ''' No date filters are registered for this report.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()

    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' Only employee and dependant grouping are offered, combined as one flags value.
        Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.Employee Or GroupByOptions.Dependant)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.DependantTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' Registers the ReportView choice that GetProcessMethod reads through
        ' Helper.GetReportView.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)

        'Employee Status
        AddEmployeeStatusOption()

        ' The rank step starts at 10 and is entered through an integer spinner; a value of 0 or
        ' less makes ValidFilters return False.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.RankStep, 10, New ReportAttributes() With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}, Lexicon.GetLexiconText("RankStep")))
    End Sub

 

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    ''' <summary>
    ''' No sort-group options are registered, unlike reports that call
    ''' RegisterDefaultSortGroupOptions.
    ''' </summary>
    Public Overrides Sub RegisterSortGroupOptions()

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(ReportEnum.DependantsByAgeReport, MainTitleDetailPartEnum.None)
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

End Class

End Namespace
