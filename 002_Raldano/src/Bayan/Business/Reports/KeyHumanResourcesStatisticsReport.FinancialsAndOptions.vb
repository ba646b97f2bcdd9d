' Builds the skeleton rows of a key human resources statistics report and connects the report to
' the reporting framework. FillFinancialImplications and FillFinancialRatios append rows for main
' groups 4 and 5 (keys 25 to 42) to the shared KeyHumanResourcesStatisticsList. Each row gets
' group codes, a key and a description, and is captioned with the master currency name; no figures
' are set on it here. Descriptions come from the GetRecordName overloads, which read the three
' resource managers initialised as fields. The overridden members register the pay month, employee
' type, option and print filters, validate them, and supply titles and the UpToMonth report
' variable.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core.Extensions
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
Partial Public Class KeyHumanResourcesStatisticsReport
    Inherits BayanReportBase


    Dim EvaluationDays As Integer? = 90
    ''' <summary>
    ''' Two-character, zero-padded month numbers, the same width as the month part of an "MM/yyyy"
    ''' pay month string.
    ''' </summary>
    Dim January As String = "01"
    Dim February As String = "02"
    Dim March As String = "03"
    Dim April As String = "04"
    Dim May As String = "05"
    Dim June As String = "06"
    Dim July As String = "07"
    Dim August As String = "08"
    Dim September As String = "09"
    Dim October As String = "10"
    Dim November As String = "11"
    Dim December As String = "12"
    Dim TotalHeadCountRow As New KeyHumanResourcesStatisticsView
    ''' <summary>
    ''' Shared output list that both Fill methods append to; the order of the Add calls is the row
    ''' order, and nothing here clears it between calls.
    ''' </summary>
    Dim KeyHumanResourcesStatisticsList As New List(Of Raldano.Bayan.Business.Reports.ReportViews.KeyHumanResourcesStatisticsView)
    Dim NewHireDic As New Dictionary(Of String, Date)
    ''' <summary>
    ''' Field initialisers run when the object is constructed, so the three managers exist before
    ''' any GetRecordName call; each overload reads from exactly one of them.
    ''' </summary>
    Dim HumanResourcesStatisticsRowTypes As System.Resources.ResourceManager = Raldano.Bayan.Resources.ResourceManager.GetResourceManagerObject(Raldano.Bayan.Resources.ResourceType.HumanResourcesStatisticsRowTypes)
    Dim HumanResourcesStatisticsGroupTypes As System.Resources.ResourceManager = Raldano.Bayan.Resources.ResourceManager.GetResourceManagerObject(Raldano.Bayan.Resources.ResourceType.HumanResourcesStatisticsGroupTypes)
    Dim HumanResourcesStatisticsSubGroupTypes As System.Resources.ResourceManager = Raldano.Bayan.Resources.ResourceManager.GetResourceManagerObject(Raldano.Bayan.Resources.ResourceType.HumanResourcesStatisticsSubGroupTypes)

    ''' <summary>
    ''' Creates the four Financial Implications rows, all in main group 4 and sub group 1, with keys
    ''' 25 to 28. Each call appends four new rows, so calling it twice duplicates them.
    ''' </summary>
    Private Sub FillFinancialImplications()

        Dim MonthlyLabourTurnoverrow = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 4,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALIMPLICATIONS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 25,
                    .Decription = GetRecordName(KeyName.MonthlyLabourTurnover)
                }
        ' FillCaptions receives the master currency's name, so MasterCurrency must already be set;
        ' if it is Nothing, the member access throws a NullReferenceException before any row is
        ' added.
        MonthlyLabourTurnoverrow.FillCaptions(MasterCurrency.CurrencyName)

        Dim CumulativeYearToDaterow = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 4,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALIMPLICATIONS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 26,
                    .Decription = GetRecordName(KeyName.CumulativeYearToDate)
                }
        CumulativeYearToDaterow.FillCaptions(MasterCurrency.CurrencyName)

        Dim ProjectedAnnualTurnoverRow = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 4,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALIMPLICATIONS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 27,
                    .Decription = GetRecordName(KeyName.ProjectedAnnualTurnover)
                }
        ProjectedAnnualTurnoverRow.FillCaptions(MasterCurrency.CurrencyName)

        Dim MonthlyLabourTurnoverLastYear = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 4,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALIMPLICATIONS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 28,
                    .Decription = GetRecordName(KeyName.MonthlyLabourTurnoverLastYear)
                }
        MonthlyLabourTurnoverLastYear.FillCaptions(MasterCurrency.CurrencyName)

        ' Rows are added only after all four are built, in ascending key order 25, 26, 27, 28.
        KeyHumanResourcesStatisticsList.Add(MonthlyLabourTurnoverrow)
        KeyHumanResourcesStatisticsList.Add(CumulativeYearToDaterow)
        KeyHumanResourcesStatisticsList.Add(ProjectedAnnualTurnoverRow)
        KeyHumanResourcesStatisticsList.Add(MonthlyLabourTurnoverLastYear)

    End Sub


    ''' <summary>
    ''' Creates the fourteen Financial Ratios rows (main group 5, sub group 1, keys 29 to 42),
    ''' following the same build-then-caption pattern as FillFinancialImplications. The keys
    ''' continue directly from that method's last key, 28.
    ''' </summary>
    Private Sub FillFinancialRatios()
        Dim TotalSalesRevenue = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 29,
                    .Decription = GetRecordName(KeyName.TotalSalesRevenue)
                }
        TotalSalesRevenue.FillCaptions(MasterCurrency.CurrencyName)

        Dim TotalSalesLastYear = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 30,
                    .Decription = GetRecordName(KeyName.TotalSalesLastYear)
                }
        TotalSalesLastYear.FillCaptions(MasterCurrency.CurrencyName)

        Dim SalesGrowthOverLastYear = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 31,
                    .Decription = GetRecordName(KeyName.SalesGrowthOverLastYear)
                }
        SalesGrowthOverLastYear.FillCaptions(MasterCurrency.CurrencyName)

        Dim SalesPerColleague = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 32,
                    .Decription = GetRecordName(KeyName.SalesPerColleague)
                }
        SalesPerColleague.FillCaptions(MasterCurrency.CurrencyName)

        Dim EBITDA = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 33,
                    .Decription = GetRecordName(KeyName.EBITDA)
                }
        EBITDA.FillCaptions(MasterCurrency.CurrencyName)

        Dim EBITDALastYear = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 34,
                    .Decription = GetRecordName(KeyName.EBITDALastYear)
                }
        EBITDALastYear.FillCaptions(MasterCurrency.CurrencyName)

        Dim EBITDAGrowthOverLastYear = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 35,
                    .Decription = GetRecordName(KeyName.EBITDAGrowthOverLastYear)
                }
        EBITDAGrowthOverLastYear.FillCaptions(MasterCurrency.CurrencyName)

        Dim EBITDAPerColleague = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 36,
                    .Decription = GetRecordName(KeyName.EBITDAPerColleague)
                }
        EBITDAPerColleague.FillCaptions(MasterCurrency.CurrencyName)

        Dim TotalPayrollExclRelated = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 37,
                    .Decription = GetRecordName(KeyName.TotalPayrollExclRelated)
                }
        TotalPayrollExclRelated.FillCaptions(MasterCurrency.CurrencyName)

        Dim TotalRelated = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 38,
                    .Decription = GetRecordName(KeyName.TotalRelated)
                }
        TotalRelated.FillCaptions(MasterCurrency.CurrencyName)

        Dim PayrollPerColleague = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 39,
                    .Decription = GetRecordName(KeyName.PayrollPerColleague)
                }
        PayrollPerColleague.FillCaptions(MasterCurrency.CurrencyName)

        Dim RelatedPerColleague = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 40,
                    .Decription = GetRecordName(KeyName.RelatedPerColleague)
                }
        RelatedPerColleague.FillCaptions(MasterCurrency.CurrencyName)

        Dim TotalHRExpenses = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 41,
                    .Decription = GetRecordName(KeyName.TotalHRExpenses)
                }
        TotalHRExpenses.FillCaptions(MasterCurrency.CurrencyName)

        Dim TotalTrainingExpenses = New KeyHumanResourcesStatisticsView With {
                    .MainGroupCode = 5,
                    .MainGroupName = GetRecordName(MainGroupName.FINANCIALRATIOS),
                    .SubGroupCode = 1,
                    .SubGroupName = GetRecordName(SubGroupName.NoGroup),
                    .Key = 42,
                    .Decription = GetRecordName(KeyName.TotalTrainingExpenses)
                }
        TotalTrainingExpenses.FillCaptions(MasterCurrency.CurrencyName)
        ' Appended in key order 29 through 42, so running FillFinancialImplications first keeps
        ' the list ordered by key from 25 to 42.
        KeyHumanResourcesStatisticsList.Add(TotalSalesRevenue)
        KeyHumanResourcesStatisticsList.Add(TotalSalesLastYear)
        KeyHumanResourcesStatisticsList.Add(SalesGrowthOverLastYear)
        KeyHumanResourcesStatisticsList.Add(SalesPerColleague)
        KeyHumanResourcesStatisticsList.Add(EBITDA)
        KeyHumanResourcesStatisticsList.Add(EBITDALastYear)
        KeyHumanResourcesStatisticsList.Add(EBITDAGrowthOverLastYear)
        KeyHumanResourcesStatisticsList.Add(EBITDAPerColleague)
        KeyHumanResourcesStatisticsList.Add(TotalPayrollExclRelated)
        KeyHumanResourcesStatisticsList.Add(TotalRelated)
        KeyHumanResourcesStatisticsList.Add(PayrollPerColleague)
        KeyHumanResourcesStatisticsList.Add(RelatedPerColleague)
        KeyHumanResourcesStatisticsList.Add(TotalHRExpenses)
        KeyHumanResourcesStatisticsList.Add(TotalTrainingExpenses)

    End Sub

    ''' <summary>
    ''' All connection handling is delegated to the base report.
    ''' </summary>
    Sub New(ConnectionString As String)
        MyBase.New(ConnectionString)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Returns the stored report definition bytes for this report, looked up by its ReportEnum
    ''' value.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.KeyHumanResourcesStatisticsReport)
    End Function


    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The filters are invalid if ClusterCode, PropertyCode, SessionID or VacationTypeCode is
    ''' empty, or if CheckPayMonth rejects PayMonth. Because every link is OrElse, the inner
    ''' parentheses do not change the result. Short-circuiting means CheckPayMonth runs only when
    ''' the cluster, property and session codes are all present.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse
           String.IsNullOrEmpty(PropertyCode) OrElse
           ((String.IsNullOrEmpty(SessionID) OrElse
           Not CheckPayMonth(PayMonth)) _
          OrElse String.IsNullOrEmpty(VacationTypeCode)) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property


    ''' <summary>
    ''' Builds the resource key as "I" followed by the enum's integer value padded to two digits, so
    ''' 4 gives "I04" and 25 gives "I25". PadLeft never truncates, so values of 100 or more give
    ''' three digits. ResourceManager.GetString returns Nothing when the key is absent and uses the
    ''' current UI culture.
    ''' </summary>
    Public Function GetRecordName(EnumValue As MainGroupName) As String
        Dim ResourceKey As String = "I" & CInt(EnumValue).ToString.PadLeft(2, "0"c)
        Return HumanResourcesStatisticsGroupTypes.GetString(ResourceKey)
    End Function
    ''' <summary>
    ''' Same key scheme as the main group overload, but read from the sub-group resource set. The
    ''' same key, such as "I01", can therefore resolve to different text for each enum type.
    ''' </summary>
    Public Function GetRecordName(EnumValue As SubGroupName) As String

        Dim ResourceKey As String = "I" & CInt(EnumValue).ToString.PadLeft(2, "0"c)

        Return HumanResourcesStatisticsSubGroupTypes.GetString(ResourceKey)

    End Function
    ''' <summary>
    ''' Row descriptions use the row-type resource set, keyed by the KeyName value in the same "I"
    ''' plus two-digit form.
    ''' </summary>
    Public Function GetRecordName(EnumValue As KeyName) As String

        Dim ResourceKey As String = "I" & CInt(EnumValue).ToString.PadLeft(2, "0"c)

        Return HumanResourcesStatisticsRowTypes.GetString(ResourceKey)

    End Function

    ''' <summary>
    ''' Rebuilds Monthlist when it is Nothing, or when its first entry belongs to a different year.
    ''' The year is read as Substring(3, 4) of PayMonth, which assumes the "MM/yyyy" layout with a
    ''' two-character month. A non-null but empty Monthlist fails both conditions and is left empty.
    ''' </summary>
    Public Sub PreparePayrollMonths(Year As String)
        If Monthlist Is Nothing OrElse (Monthlist.Count > 0 AndAlso Monthlist.Item(0).PayMonth.Substring(3, 4) <> Year) Then
            Monthlist = New List(Of PayrollMonthNameView)
            For Each mno In MonthNames
                ' Each MonthNames entry yields one month view whose PayMonth is the month number,
                ' a slash and the requested year. That is the string the year check above reads
                ' back on the next call.
                Monthlist.Add(New PayrollMonthNameView With {
                              .MonthNumber = mno.MonthNumber,
                              .Year = Year,
                              .PayMonth = mno.MonthNumber & "/" & Year
                              })
            Next
        End If
    End Sub

    ''' <summary>
    ''' This report supplies no processing method; the base class receives Nothing.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    ''' <summary>
    ''' Registers a single pay month selector labelled with the "UpTo" lexicon text.
    ''' AcceptDateOutsidePeriod lets the user pick a month outside the current period.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {
                                                .AcceptDateOutsidePeriod = True,
                                                .Enable = True
                                                }, Me.Lexicon.GetLexiconText("UpTo")))
    End Sub

    ''' <summary>
    ''' No grouping options are offered for this report.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()

    End Sub

    ''' <summary>
    ''' Employee types is the only multi-selection. ReportSubTitle1 later reports the same
    ''' selection.
    ''' </summary>
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub

    ''' <summary>
    ''' Offers two options: hiding grade data and showing Hijri dates.
    ''' </summary>
    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideGradeData)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    ''' <summary>
    ''' No other options are registered.
    ''' </summary>
    Public Overrides Sub RegisterOtherOptions()

    End Sub

    ''' <summary>
    ''' Offers a single print choice whose value is 3 and whose text is the lexicon entry for A3
    ''' paper size.
    ''' </summary>
    Public Overrides Sub RegisterPrintOptions()
        Dim PrintOptionsList As New List(Of KeyValuePair(Of Integer, String))
        With PrintOptionsList
            .Add(New KeyValuePair(Of Integer, String)(3, Me.Lexicon.GetLexiconText(PrintOptions.A3PaperSize.ToString())))
        End With
        FilterCriteiraObj.PrintOptionsSelection.DataSource = PrintOptionsList
        ' TextField and ValueField name the Value and Key properties of KeyValuePair, so the list
        ' shows the text and returns the integer. ValueType tells the selector to treat that value
        ' as an Integer.
        FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
        FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
        FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
    End Sub

    ''' <summary>
    ''' No sorting options are registered.
    ''' </summary>
    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title is built from this report's enum, with a detail part that shows the
            ' "up to" pay month.
            Return CStr(GetReportMainTitle(ReportEnum.KeyHumanResourcesStatisticsReport, MainTitleDetailPartEnum.UpToPayMonth))
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' The first subtitle describes the selected employee types.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides Sub RegisterVariables()
        ' Stores the month part of PayMonth as an integer; for example, "07/yyyy" splits to "07"
        ' and CInt gives 7. PayMonth must be non-null and start with a numeric month, otherwise
        ' Split or CInt throws.
        ReportVariables.Add("UpToMonth", CInt(PayMonth.Split("/"c)(0)))
    End Sub
End Class
End Namespace
