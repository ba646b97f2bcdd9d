Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
''' <summary>
''' Base of the Daltedex business reports: the report's filter mode, titles and the processing
''' method that prepares its layout, on top of the registered options of ReportBaseNew.
''' </summary>
Partial Public MustInherit Class DaltedexReportBase
    Inherits ReportBaseNew

    Public Sub New(ByVal pmEFConnStr As String)
        MyBase.New(pmEFConnStr)
    End Sub
    Public Sub New(ByVal pmEFConnStr As String, ByVal SourceParameter As SourceEnum)
        MyBase.New(pmEFConnStr, SourceParameter)
    End Sub
    Public Sub New(ByVal pmDataContext As EntityFramework.DaltedexEntities)
        MyBase.New(pmDataContext)
    End Sub

    ''' <summary>Which filter screen the report takes its criteria from (None where a report names none).</summary>
    Public Overridable ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.None
        End Get
    End Property

    ''' <summary>Reports that offer no other options register none.</summary>
    Public Overrides Sub RegisterOtherOptions()
    End Sub

    ''' <summary>The method that binds and lays out this report before it is compiled.</summary>
    Public MustOverride Function GetProcessMethod() As BaseProcessingMethod

    Public Overrides ReadOnly Property ProcessMethod As BaseProcessingMethod
        Get
            Dim Method = GetProcessMethod()
            ' What the report page handed a layout: the grouping and sorting chosen, the property's admin
            ' unit level names for its captions and the payroll setup's multi-currency flag (as the Bayan
            ' report base does).
            Dim Layout = TryCast(Method, ReportProcessingMethod)
            If Layout IsNot Nothing Then
                Layout.GroupByOption = Helper.GetGroupByOption(FilterCriteiraObj).GetValueOrDefault()
                Layout.ReportSortingValue = Helper.GetSortByOption(FilterCriteiraObj).GetValueOrDefault()
                Layout.GroupBySortingValue = Helper.GetSortGroupByOption(FilterCriteiraObj).GetValueOrDefault()
                Layout.AdminUnitsLevelName = Helper.GetLevelNames(DataContext, ClusterCode, PropertyCode, DisplayAlternateNames)
                Layout.UseMultiCurrencyFlag = UseMultiCurrency
                ' The regular cell style's sizes where the report sets none: GetStyle names a report's style
                ' sheet, CellSize names component styles only for the cell styles (Regular, Small, XSmall),
                ' and the cross-tab group rows format that name (ArgumentNullException with none).
                If Layout.CellSizeObject Is Nothing Then Layout.CellSizeObject = CellSize.GetDefualt(ReportStyle.Regular)
            End If
            Return Method
        End Get
    End Property

    Public Overridable ReadOnly Property ReportMainTitle As String
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property ReportSubTitle2 As String
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>Rows a design-view preview shows at most.</summary>
    Public Overridable ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            Return 100
        End Get
    End Property

    ''' <summary>First and last dates a report considers; Nothing where the report has no such period.</summary>
    Public Overridable ReadOnly Property ConsideredStartDate As Date?
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property ConsideredEndDate As Date?
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>True where a payroll report accumulates the year to date.</summary>
    Public Overridable ReadOnly Property YTDBehavior As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>True where a payroll report lists every pay month between its from and to months.</summary>
    Public Overridable ReadOnly Property ShowPayMonthsInBetween As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub ApplyDefaults()
    End Sub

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

    Private _Lexicon As Lexicon
    Public ReadOnly Property Lexicon As Lexicon
        Get
            If _Lexicon Is Nothing Then _Lexicon = New Lexicon()
            Return _Lexicon
        End Get
    End Property
#End Region

#Region "Business managers"
    ' Each is created on first use and shares this report's DataContext, as in the custom data sources.
    Private _HR As Global.Raldano.Daltedex.Business.HR.HR
    Public ReadOnly Property HR As Global.Raldano.Daltedex.Business.HR.HR
        Get
            If _HR Is Nothing Then _HR = New Global.Raldano.Daltedex.Business.HR.HR(DataContext)
            Return _HR
        End Get
    End Property

    Private _ST As Global.Raldano.Daltedex.Business.ST.ST
    Public ReadOnly Property ST As Global.Raldano.Daltedex.Business.ST.ST
        Get
            If _ST Is Nothing Then _ST = New Global.Raldano.Daltedex.Business.ST.ST(DataContext)
            Return _ST
        End Get
    End Property

    Private _PR As Global.Raldano.Daltedex.Business.PR.PR
    Public ReadOnly Property PR As Global.Raldano.Daltedex.Business.PR.PR
        Get
            If _PR Is Nothing Then _PR = New Global.Raldano.Daltedex.Business.PR.PR(DataContext)
            Return _PR
        End Get
    End Property

    Private _TK As Global.Raldano.Daltedex.Business.TK.TK
    Public ReadOnly Property TK As Global.Raldano.Daltedex.Business.TK.TK
        Get
            If _TK Is Nothing Then _TK = New Global.Raldano.Daltedex.Business.TK.TK(DataContext)
            Return _TK
        End Get
    End Property
#End Region

End Class
End Namespace
