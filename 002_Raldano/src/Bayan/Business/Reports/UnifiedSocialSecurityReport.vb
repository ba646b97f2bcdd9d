' Builds a payroll-filtered report that refuses to run unless the cluster, property, session and
' pay month filters are valid, then gives the report engine a single data set from
' GetUnifiedSocialSecurityDS. Filter registration offers only the pay month, the Hijri dates
' option and the status and date-mode radio lists. RegisterVariables passes the local currency's
' decimal count to the layout. The top-rule employee and employer share percentages are each read
' once from the share rules through the shared DataContext and then cached on the instance.
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports.Functions
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Resources.Window
Imports Raldano.Bayan.Entities.Extensions
Namespace Bayan.Business.Reports
Partial Public Class UnifiedSocialSecurityReport
    Inherits Raldano.Bayan.Business.Reports.BayanReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    ''' <summary>
    ''' Nothing means the rule has not been read yet, so the query runs at most once for each report
    ''' instance.
    ''' </summary>
    Private _TopOneEmployeeSharePercent As Decimal?
    Public ReadOnly Property TopOneEmployeeSharePercent As Decimal
        Get
            If _TopOneEmployeeSharePercent Is Nothing Then
                Dim SSShareRulePrst = New Raldano.Bayan.Persistence.DBContext.SSShareRulePrst(DataContext)
                ' The rule with the lowest RuleNumber is the one used; for example, with rules
                ' numbered 3 and 1, rule 1's EmployeeSharePercent is taken. With no rules at all
                ' the cached value becomes 0 rather than staying Nothing.
                Dim SSShareRule = (From Rule In SSShareRulePrst.GetAll() Order By Rule.RuleNumber).FirstOrDefault()
                If (SSShareRule IsNot Nothing) Then _TopOneEmployeeSharePercent = SSShareRule.EmployeeSharePercent Else _TopOneEmployeeSharePercent = 0D
            End If
            Return _TopOneEmployeeSharePercent
        End Get
    End Property

    Private _TopOneEmployerSharePercent As Decimal?
    Public ReadOnly Property TopOneEmployerSharePercent As Decimal
        Get
            If _TopOneEmployerSharePercent Is Nothing Then
                Dim SSShareRulePrst = New Raldano.Bayan.Persistence.DBContext.SSShareRulePrst(DataContext)
                ' This runs the same lowest-RuleNumber query on its own, so reading both share
                ' properties queries the rules twice.
                Dim SSShareRule = (From Rule In SSShareRulePrst.GetAll() Order By Rule.RuleNumber).FirstOrDefault()
                If (SSShareRule IsNot Nothing) Then _TopOneEmployerSharePercent = SSShareRule.EmployerSharePercent Else _TopOneEmployerSharePercent = 0D
            End If
            Return _TopOneEmployerSharePercent
        End Get
    End Property

    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        ' Filters are checked before any data is fetched, so invalid filters raise ReportException
        ' instead of producing an empty report.
        If ValidFilters = False Then Throw New ReportException()
        Dim ListObj As New List(Of System.Collections.IEnumerable)
        Dim UnifiedSocialSecurityDS As List(Of ReportViews.UnifiedSocialSecurityView) = GetUnifiedSocialSecurityDS()
        ' The returned list always holds exactly this one data set.
        ListObj.Add(UnifiedSocialSecurityDS)
        Return ListObj
    End Function
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' A single empty code or session, or a pay month that fails CheckPayMonth, makes the
            ' whole filter set invalid.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse (String.IsNullOrEmpty(SessionID)) OrElse Not CheckPayMonth(PayMonth) Then
                Return False
            End If
            Return True
        End Get
    End Property
    Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.UnifiedSocialSecurityReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' Only the pay month is offered, and months outside the current period are still accepted.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of BayanReportsEnum.DateSelectionEnum)(BayanReportsEnum.DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()

    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, BayanReportsEnum.OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' Both radio lists go into the same OtherRadioButtonList slot, one built from the Status
        ' enum and one from DateModeEnum.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of BayanReportsEnum.Status)(FilterCriteiraObj, BayanReportsEnum.OtherOptionsEnum.OtherRadioButtonList)
        Helper.AddOtherOptionsToFilterCriteiraObj(Of BayanReportsEnum.DateModeEnum)(FilterCriteiraObj, BayanReportsEnum.OtherOptionsEnum.OtherRadioButtonList)
    End Sub

    Public Overrides Sub RegisterPrintOptions()

    End Sub

    Public Overrides Sub RegisterSortGroupOptions()

    End Sub

    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides Sub RegisterVariables()
        Dim PrpPrst As New Raldano.Bayan.Persistence.DBContext.PropertyPrst(DataContext), CurrencyPrst As New Raldano.Bayan.Persistence.DBContext.CurrencyPrst(DataContext)

        ' The currency comes from the selected property's country. SingleOrDefault gives Nothing
        ' when no property matches and throws when more than one does.
        Dim LocalCurrencyCode As String = (From P In PrpPrst.GetAll() Where P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode Select LocalCode = P.Country.LocalCurrencyCode).SingleOrDefault()
        ' If no currency matches, the Integer default of 0 is what reaches the layout as
        ' "CurrencyDecimals".
        Dim CurrencyDecimals As Integer = (From C In CurrencyPrst.GetAll() Where C.CurrencyCode = LocalCurrencyCode Select Decimals = C.CurrencyDecimals).SingleOrDefault()

        ReportVariables.Add("CurrencyDecimals", CurrencyDecimals)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
        End Get
    End Property

    Private Enum TansactionTypeEnum
        EntrolledInThisMonth = 1
        AlreadyEntrolled = 2
    End Enum

End Class
End Namespace
