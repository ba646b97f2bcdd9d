' Builds the data and settings for the turnover report under HR filter mode. getDatasource checks
' the filters, then returns the single dataset from GetTurnOverDS. The other members supply the
' layout bytes, titles and filter registrations. GetProcessMethod forces sorting by code before
' handing back a three-level grouping method. RegisterVariables tells the layout which admin-unit
' grouping level was chosen.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Reports
Namespace Bayan.Business.Reports
    Partial Public Class TurnOverReport
        Inherits BayanReportBase
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        ''' <summary>
        ''' ValidFilters is checked first, and a ReportException is thrown before any data is
        ''' fetched. The one dataset is wrapped in a list, so the report sees exactly one source, at
        ''' index 0.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New Raldano.Bayan.Entities.Extensions.ReportException
            End If
            Dim RDS As New List(Of IEnumerable)
            Dim TurnOver = GetTurnOverDS()
            RDS.Add(TurnOver)
            Return RDS
        End Function
        ''' <summary>
        ''' The filters are valid only if the cluster code, property code and session ID are all
        ''' non-empty and CheckPayMonth accepts PayMonth. A null or empty value in any of them gives
        ''' False.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                If Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) Then
                    If Not String.IsNullOrEmpty(SessionID) Then
                        If CheckPayMonth(PayMonth) Then
                            Return True
                        End If
                    End If
                End If
                Return False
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
            Return Functions.GetReprot(ReportEnum.TurnOver)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The sort option on the shared FilterCriteiraObj is overwritten with Code on every call,
        ''' replacing any sort chosen earlier.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            FilterCriteiraObj.SortGroupSelectionOption.Value = GroupBySortingOptions.Code
            Return New ThreeLevelGroupingReportProcessingMethod(Nothing)
        End Function


        Public Overrides Sub RegisterDateOptions()
            ' The pay month may fall outside the period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The two levels are combined as flags, so both admin-unit levels are offered as
            ' grouping choices.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        ''' <summary>
        ''' Nothing is registered here, or in the sorting override below.
        ''' </summary>
        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title is built from the report's own enum, with the pay month as its
                ' detail part.
                Return GetReportMainTitle(ReportEnum.TurnOver, MainTitleDetailPartEnum.PayMonth)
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


        Public Overrides Sub RegisterVariables()
            ' The GroupBy variable is 1 for first-level admin grouping and 2 for second-level; any
            ' other grouping value gives 0. For example, choosing AdminUnitSecondLevel gives
            ' GroupBy = 2.
            ReportVariables.Add("GroupBy", If(FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitFirstLevel, 1, If(FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitSecondLevel, 2, 0)))
        End Sub

    End Class
End Namespace
