' Builds the monthly employer contribution report, filtered in payroll mode. The Register
' overrides fill FilterCriteiraObj with the pay-month date, grouping, employee-type and admin-unit
' selections, the Hijri date option, and the print and sort options. getDatasource checks
' ValidFilters first, so ClusterCode, PropertyCode, SessionID and PayMonth must be set before it
' is called. It then returns the contribution view list as the only data set. LoadReport supplies
' the layout bytes, GetProcessMethod supplies the three-level grouping processor, and the titles
' are built from the report identifier.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities
Namespace Bayan.Business.Reports
Partial Public Class MonthlyEmployerContributionReport : Inherits BayanReportBase
#Region "Main Criteira"
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
#End Region
#Region "Data Source"
    ''' <summary>
    ''' Validation runs before any data is fetched, so an incomplete filter set raises
    ''' ReportException instead of running a query. The result always holds exactly one data set,
    ''' the contribution view list, at index 0.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then Throw New ReportException
        Dim C As New List(Of IEnumerable)
        Dim MRD As List(Of ReportViews.MonthlyEmployerContributionView) = GetMonthlyEmployerContributionDS()
        C.Add(MRD)
        Return C
    End Function
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' R starts at 1 and becomes 0 only when every nested check passes: ClusterCode and
            ' PropertyCode are non-empty, SessionID is non-empty, and CheckPayMonth(PayMonth) is
            ' true. For example, ClusterCode "C1" with an empty PropertyCode leaves R at 1, so the
            ' property returns False.
            Dim R As Integer = 1
            If Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) Then
                If Not String.IsNullOrEmpty(SessionID) Then
                    If CheckPayMonth(PayMonth) Then R = 0
                End If
            End If
            Return If(R = 0, True, False)
        End Get
    End Property


#End Region
#Region "New Is here"
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
#End Region
#Region "Loading Report and styles"
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        Return Global.Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.N_15_2_MonthlyEmployerContribution)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property
#End Region
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' A new processing-method instance is created on each call, so separate runs share no
        ' processing state.
        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' PayMonth is the only date criterion. It is enabled and accepts dates outside the period,
        ' and the second constructor argument is passed as Nothing.
        FilterCriteiraObj.DateSelectionList.Add( _
                                                       New FilterSelection(Of DateSelectionEnum)(
                                                                   DateSelectionEnum.PayMonth, Nothing,
                                                                   New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' The GroupByOptions flags are combined with Or into one value, so a single call registers
        ' employee grouping plus three admin-unit levels.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.Employee Or GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, _
                                           MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub
    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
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
        ' The two sort keys are added in order: employee number first, then employee name.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title is derived from the report identifier, with the pay month as its
            ' detail part.
            Return GetReportMainTitle(ReportEnum.N_15_2_MonthlyEmployerContribution, _
                                      MainTitleDetailPartEnum.PayMonth)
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
End Class
End Namespace
