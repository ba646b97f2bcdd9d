' Defines the monthly employer shares report: it registers its filter options, checks the filter
' values, builds its data source and sets how amounts are laid out and formatted. The Register
' methods fill FilterCriteiraObj: pay date, grouping by three admin-unit levels and employee,
' employee-type and admin-unit selection, YTD and Hijri options, sorting, signatures, and a
' decimal-count option. That decimal count later feeds NumberOfDecimals, which GetProcessMethod
' uses to format the Amount column of a crosstab. getDatasource refuses to run unless ValidFilters
' passes.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyEmployerSharesReport
    Inherits DaltedexReportBase

    ''' <summary>
    ''' Holds the decimal count once read; it stays Nothing until the first read of
    ''' NumberOfDecimals, so the filter lookup runs at most once per instance.
    ''' </summary>
    Private _NumberOfDecimals As Integer?

    Public ReadOnly Property NumberOfDecimals As Integer
        Get
            If Not _NumberOfDecimals.HasValue Then
                ' Looks the value up with the same lexicon text that labels the decimal option
                ' added in RegisterOtherOptions, so both refer to the one option.
                _NumberOfDecimals = GetNumberOfDecimals(FilterCriteiraObj, Lexicon.GetLexiconText("NumberOfDecimals"))
            End If
            Return _NumberOfDecimals
        End Get
    End Property

    ''' <summary>
    ''' Returns a list with exactly one entry, the monthly employer share rows.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of IEnumerable)
        If Not ValidFilters Then
            ' Invalid filters stop here, before any data is fetched.
            Throw New ReportException()
        End If

        Dim dsList As New List(Of IEnumerable)

        Dim MonthlyShareDS As List(Of MonthlyEmployerSharesView) = GetMonthlyEmployerShareDS()
        dsList.Add(MonthlyShareDS)

        Return dsList
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' ClusterCode, PropertyCode and SessionID must all be non-empty and PayMonth must pass
            ' CheckPayMonth; any single failure makes the filters invalid.
            If String.IsNullOrEmpty(ClusterCode) OrElse
                     String.IsNullOrEmpty(PropertyCode) OrElse
                     String.IsNullOrEmpty(SessionID) OrElse
                     Not CheckPayMonth(PayMonth) Then
                Return False
            Else
                Return True
            End If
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
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.MonthlyEmployerSharesReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim ExpressionList As New List(Of String())
        ' Reading NumberOfDecimals here triggers the cached lookup, so the Amount format follows
        ' the user's chosen decimal count.
        Dim currencydecimalsexp As String = Helper.GetStringFormatExpression(StringFormatEnum.CurrenyFormat, NumberOfDecimals.ToString)
        ' Each expression entry is a string array: the field name "Amount", two values of "1",
        ' then the currency format expression built above.
        ExpressionList.Add({"Amount", (1).ToString, (1).ToString, currencydecimalsexp})
        ' The three-level-and-employee crosstab matches the grouping levels registered in
        ' RegisterGroupingOptions.
        Return New CurrencyAndThreeLevelAndEmployeeCrossTab(ExpressionList, True)
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' Pay date is the only date selection, and it accepts dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub


    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or, so all four groupings are offered together: three
        ' admin-unit levels plus employee.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub


    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.YTD)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)

        AddEmployeeStatusOption()

        ' The decimal option defaults to the master currency's decimal count and is entered as an
        ' integer spin value.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.NumberOfDecimals,
                                                                                                  MasterCurrency.CurrencyDecimals,
                                                                                                  New ReportAttributes With {.Enable = True, .SpinNumberType = SpinNumberType.Integer},
                                                                                                  Lexicon.GetLexiconText("NumberOfDecimals")))

        ' Adds the signature check boxes, which go with LoadSignatures returning True.
        AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title includes the pay month as its detail part.
            Return GetReportMainTitle(ReportEnum.MonthlyEmployerSharesReport, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property

    Public Overrides ReadOnly Property LoadSignatures As Boolean
        Get
            Return True
        End Get
    End Property

End Class

End Namespace
