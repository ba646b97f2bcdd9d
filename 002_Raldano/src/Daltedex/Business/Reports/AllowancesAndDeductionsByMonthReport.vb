' Builds a payroll cross-tab report of allowances and deductions per month on top of
' DaltedexReportBase. getDatasource runs only when the filters name a cluster, property and
' session and CheckPayMonth accepts the pay month; otherwise it throws ReportException. The
' Register* overrides set up the filter screen: a pay-date selection, employee types, a page-break
' option, the default print options, and a decimals option. GetProcessMethod reads the decimals
' value through NumberOfDecimals to format the Amount column passed to the cross-tab processor.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.ReportFilters
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports
Partial Public Class AllowancesAndDeductionsByMonthReport
    Inherits DaltedexReportBase

    ''' <summary>
    ''' Caches the decimals setting. It stays Nothing until NumberOfDecimals is first read and is
    ''' never refreshed, so later filter changes on the same instance are not picked up.
    ''' </summary>
    Private _NumberOfDecimals As Nullable(Of Integer)
    Public ReadOnly Property NumberOfDecimals As Integer
        Get
            If (Not _NumberOfDecimals.HasValue) Then
                ' Finds the value by the same lexicon label that RegisterOtherOptions gives the
                ' NumberOfDecimals option, so the two calls must keep using the same lexicon key.
                _NumberOfDecimals = GetNumberOfDecimals(FilterCriteiraObj, Lexicon.GetLexiconText("NumberOfDecimals"))
            End If
            Return _NumberOfDecimals
        End Get
    End Property

    Public Overrides ReadOnly Property YTDBehavior As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Validates before any data is fetched, so a missing cluster, property, session or pay
        ' month fails early instead of producing an empty report.
        If Not ValidFilters Then
            Throw New ReportException
        End If
        Dim _List As New List(Of IEnumerable)

        ' The report uses a single data set, so the list always holds exactly one entry.
        _List.Add(GetAllowancesAndDeductionsByMonth())
        Return _List

    End Function

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Cluster and property are required in every case; an empty string fails the same way
            ' as Nothing.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then
                Return False
            End If
            ' The pay month is checked only when a session exists, and a missing session also
            ' makes the filters invalid.
            If Not String.IsNullOrEmpty(SessionID) Then
                If CheckPayMonth(PayMonth) Then
                Else
                    Return False
                End If
            Else
                Return False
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
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.PayrollAllowancesAndDeductionCrossTab)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim _List As New List(Of String())
        Dim _CurrencyFormat = GetStringFormatExpression(StringFormatEnum.CurrenyFormat, NumberOfDecimals.ToString)
        ' This is the only column specification, for the Amount field. For example, with 2
        ' decimals the currency format expression is built from the string "2".
        _List.Add(New String() {"Amount", 1.ToString, 1.ToString, _CurrencyFormat})
        Return New AllowancesAndDeductionsCrossTab(_List, True)
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' Pay date is the only date choice offered, and it does not accept dates outside the
        ' period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = False, .Enable = True}))
    End Sub

    ''' <summary>
    ''' No grouping options are registered for this report.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()

    End Sub


    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)

    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' The option's default is the master currency's decimal count, and it is entered as an
        ' integer spinner.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.NumberOfDecimals, MasterCurrency.CurrencyDecimals, New ReportAttributes() With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}, Lexicon.GetLexiconText("NumberOfDecimals")))
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    ''' <summary>
    ''' No sort-group or sorting options are registered, so the cross-tab keeps the order the
    ''' processor gives it.
    ''' </summary>
    Public Overrides Sub RegisterSortGroupOptions()

    End Sub

    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title carries period detail up to the year.
            Return GetReportMainTitle(ReportEnum.PayrollAllowancesAndDeductionCrossTab, MainTitleDetailPartEnum.UpToYear)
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
