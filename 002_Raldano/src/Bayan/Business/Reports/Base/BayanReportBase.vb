' The base of Bayan's business reports: what the reports override and
' read from it, on top of ReportBaseNew (registered options, data sources, variables).
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports

    Partial Public MustInherit Class BayanReportBase
        Inherits ReportBaseNew

        Public Sub New(ByVal pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub

        Public Sub New(ByVal pmEFConnStr As String, ByVal SourceParameter As SourceEnum)
            MyBase.New(pmEFConnStr, SourceParameter)
        End Sub

        Public Sub New(ByVal pmDataContext As BayanEntities)
            MyBase.New(pmDataContext)
        End Sub

        ''' <summary>How the report's employees are filtered (HR, payroll, timekeeping, ...); None where a report names none.</summary>
        Public Overridable ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.None
            End Get
        End Property

        ''' <summary>The method that lays the report out before it is compiled; Nothing keeps the template as designed.</summary>
        Public MustOverride Function GetProcessMethod() As BaseProcessingMethod

        Public Overrides ReadOnly Property ProcessMethod As BaseProcessingMethod
            Get
                Dim Method = GetProcessMethod()
                ' What the report page handed a layout: the grouping and sorting chosen, the property's
                ' admin unit level names for its captions and the payroll setup's multi-currency flag (as
                ' the Daltedex report base does).
                Dim Layout = TryCast(Method, ReportProcessingMethod)
                If Layout IsNot Nothing Then
                    Layout.GroupByOption = GetGroupByOption(FilterCriteiraObj).GetValueOrDefault()
                    Layout.ReportSortingValue = GetSortByOption(FilterCriteiraObj).GetValueOrDefault()
                    Layout.GroupBySortingValue = GetSortGroupByOption(FilterCriteiraObj).GetValueOrDefault()
                    Layout.AdminUnitsLevelName = AdminUnitsLevelName
                    Layout.UseMultiCurrencyFlag = UseMultiCurrency
                    ' The regular cell style's sizes where the report sets none: GetStyle names a report's style
                    ' sheet, CellSize names component styles only for the cell styles (Regular, Small, XSmall),
                    ' and the cross-tab group rows format that name (ArgumentNullException with none).
                    If Layout.CellSizeObject Is Nothing Then Layout.CellSizeObject = CellSize.GetDefualt(ReportStyle.Regular)
                End If
                Return Method
            End Get
        End Property

        Public Overridable ReadOnly Property ReportMainTitle() As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property ReportSubTitle1() As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property ReportSubTitle2() As String
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>Year-to-date reports select a payroll year rather than a period.</summary>
        Public Overridable ReadOnly Property YTDBehavior() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>True where a payroll report lists every pay month between its from and to months.</summary>
        Public Overridable ReadOnly Property ShowPayMonthsInBetween() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Number of records shown in design view.</summary>
        Public Overridable ReadOnly Property NumberOfRecordInDesignView() As Integer
            Get
                Return 100
            End Get
        End Property

        ''' <summary>The start date the report counts from; Nothing takes the filter's dates.</summary>
        Public Overridable ReadOnly Property ConsideredStartDate() As Date?
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides Sub ApplyDefaults()
        End Sub

#Region "Option groups a report offers (none unless it registers them)"
        Public Overrides Sub RegisterPrintOptions()
        End Sub
        Public Overrides Sub RegisterOptions()
        End Sub
        Public Overrides Sub RegisterDateOptions()
        End Sub
        Public Overrides Sub RegisterGroupingOptions()
        End Sub
        Public Overrides Sub RegisterSortingOptions()
        End Sub
        Public Overrides Sub RegisterSortGroupOptions()
        End Sub
        Public Overrides Sub RegisterOtherOptions()
        End Sub
        Public Overrides Sub RegisterMultiSelectionOptions()
        End Sub
#End Region

#Region "Common variables"
        Public ReadOnly Property ClusterCode() As String
            Get
                Return FilterCriteiraObj.CommonVeriables.ClusterCode
            End Get
        End Property

        Public ReadOnly Property PropertyCode() As String
            Get
                Return FilterCriteiraObj.CommonVeriables.PropertyCode
            End Get
        End Property

        Public ReadOnly Property UserID() As Integer
            Get
                Return FilterCriteiraObj.CommonVeriables.UserID
            End Get
        End Property

        Public ReadOnly Property SessionID() As String
            Get
                Return FilterCriteiraObj.CommonVeriables.SessionID
            End Get
        End Property
#End Region

    End Class

End Namespace
