' The members of the report base that the Bayan reports call
' (titles, option registration, the report's periods, names and master currency, the lexicon and the business
' managers). Daltedex's report base (Daltedex/Business/Reports/DaltedexReportBase*.vb) holds the same members.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
Partial Public MustInherit Class BayanReportBase

#Region "Titles"
    ''' <summary>
    ''' The report's name (its lexicon text, else the ReportEnum name) followed by the period it covers,
    ''' e.g. "MonthlyAllowances - 05/2023" or "TurnOver - From 01/05/2023 To 31/05/2023".
    ''' </summary>
    Public Function GetReportMainTitle(Report As ReportEnum, DetailPart As MainTitleDetailPartEnum) As String
        Dim Title As String = LexiconOrKey(Report.ToString())
        Dim Detail As String = Nothing
        Select Case DetailPart
            Case MainTitleDetailPartEnum.PayMonth
                Detail = PayMonth
            Case MainTitleDetailPartEnum.UpToPayMonth
                Detail = LexiconOrKey("UpTo") & " " & PayMonth
            Case MainTitleDetailPartEnum.FromToPayMonth
                Detail = LexiconOrKey("From") & " " & FromPayMonth & " " & LexiconOrKey("To") & " " & ToPayMonth
            Case MainTitleDetailPartEnum.UpToDate
                Detail = LexiconOrKey("UpTo") & " " & DateText(ToDate)
            Case MainTitleDetailPartEnum.FromToDate
                Detail = LexiconOrKey("From") & " " & DateText(FromDate) & " " & LexiconOrKey("To") & " " & DateText(ToDate)
            Case MainTitleDetailPartEnum.InMonthName
                If CheckPayMonth(PayMonth) Then Detail = New Date(CInt(PayMonth.Substring(3, 4)), CInt(PayMonth.Substring(0, 2)), 1).ToString("MMMM yyyy")
            Case MainTitleDetailPartEnum.FromToYear
                If CheckPayMonth(FromPayMonth) AndAlso CheckPayMonth(ToPayMonth) Then Detail = LexiconOrKey("From") & " " & FromPayMonth.Substring(3, 4) & " " & LexiconOrKey("To") & " " & ToPayMonth.Substring(3, 4)
            Case MainTitleDetailPartEnum.Year
                If CheckPayMonth(PayMonth) Then Detail = PayMonth.Substring(3, 4)
            Case MainTitleDetailPartEnum.UpToYear
                If CheckPayMonth(PayMonth) Then Detail = LexiconOrKey("UpTo") & " " & PayMonth.Substring(3, 4)
        End Select
        If String.IsNullOrEmpty(Detail) Then Return Title
        Return Title & " - " & Detail
    End Function

    ''' <summary>The first subtitle: the employee types the report is limited to (all the user's types when none was chosen).</summary>
    Public Function GetSubTitle(SubTitle As SubTitle1Enum) As String
        Select Case SubTitle
            Case SubTitle1Enum.EmployeeTypes
                Dim Names As String = Helper.GetEmployeeTypeNamesDependOnConsideration(DataContext, ClusterCode, PropertyCode, SessionID, DisplayAlternateNames)
                If String.IsNullOrEmpty(Names) Then Names = Helper.GetAllEmployeeTypeNames(DataContext, ClusterCode, PropertyCode, DisplayAlternateNames, UserID)
                If String.IsNullOrEmpty(Names) Then Return Nothing
                Return LexiconOrKey("EmployeeTypes") & ": " & Names
        End Select
        Return Nothing
    End Function

    ''' <summary>The second subtitle: the document status and/or the employee statuses chosen in the filter.</summary>
    Public Function GetSubTitle(SubTitle As SubTitle2Enum) As String
        Dim Parts As New List(Of String)
        If SubTitle = SubTitle2Enum.DocumentStatus OrElse SubTitle = SubTitle2Enum.DocumentStatusAndEmployeesStatus Then
            Dim Statuses = SelectedOptionTexts(Of Status)()
            If Statuses.Count > 0 Then Parts.Add(LexiconOrKey("Status") & ": " & String.Join(", ", Statuses))
        End If
        If SubTitle = SubTitle2Enum.EmployeesStatus OrElse SubTitle = SubTitle2Enum.DocumentStatusAndEmployeesStatus Then
            Dim Statuses = SelectedOptionTexts(Of EmployeeStatus)()
            If Statuses.Count > 0 Then Parts.Add(LexiconOrKey("EmployeeStatus") & ": " & String.Join(", ", Statuses))
        End If
        If Parts.Count = 0 Then Return Nothing
        Return String.Join(" - ", Parts)
    End Function

    ''' <summary>The texts of the values chosen for an option the report registered; none where it registered none.</summary>
    Private Function SelectedOptionTexts(Of EnumType)() As List(Of String)
        Dim Texts As New List(Of String)
        Dim Description As String = Lexicon.GetLexicon(GetType(EnumType).Name)
        If Not FilterCriteiraObj.OtherOptionsSelectionList.Exists(Function(o) o IsNot Nothing AndAlso o.Description = Description AndAlso o.Value IsNot Nothing) Then Return Texts
        For Each Item In Helper.GetSelectedOtherOptionValue(Of EnumType)(FilterCriteiraObj)
            Texts.Add(Lexicon.GetResourceText(Of EnumType)(Item))
        Next
        Return Texts
    End Function

    Private Function LexiconOrKey(Key As String) As String
        Dim Text As String = Lexicon.GetLexicon(Key)
        If String.IsNullOrEmpty(Text) Then Return Key
        Return Text
    End Function

    Private Shared Function DateText(Value As Date?) As String
        If Not Value.HasValue Then Return Nothing
        Return Value.Value.ToString("dd/MM/yyyy")
    End Function
#End Region

#Region "Options"
    ''' <summary>Offers the given grouping choices (see Helper.RegisterGroupingOptions).</summary>
    Public Sub RegisterGroupOptions(ByRef FilterCriteiraObj As FilterCriteira, GroupByOptions As GroupByOptions)
        Helper.RegisterGroupingOptions(FilterCriteiraObj, GroupByOptions)
    End Sub

    ''' <summary>Offers the employee statuses; Helper.GetEmployeeStatus reads the choice back.</summary>
    Public Sub AddEmployeeStatusOption()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of EmployeeStatus)(FilterCriteiraObj, OtherOptionsEnum.EmployeeStatuses)
    End Sub

    ''' <summary>The same choice, named for the filter screen (HR, TK, ...) that offers it: the statuses are the same on each.</summary>
    Public Sub AddEmployeeStatusOption(Mode As FilterModeEnum)
        AddEmployeeStatusOption()
    End Sub
#End Region

#Region "Names and currency"
    Public ReadOnly Property DisplayAlternateNames() As Boolean
        Get
            Return FilterCriteiraObj.CommonVeriables.DisplayAlternateNames
        End Get
    End Property

    Public ReadOnly Property EmployeeNamesMode() As Raldano.Bayan.Entities.Extensions.Constants.EmployeeNamesModeEnum
        Get
            Return FilterCriteiraObj.CommonVeriables.EmployeeNamesMode
        End Get
    End Property

    Private _MasterCurrency As CurrencyView
    ''' <summary>The payroll setup's master currency of this property, read once; Nothing where the property has no setup.</summary>
    Public ReadOnly Property MasterCurrency() As CurrencyView
        Get
            If _MasterCurrency Is Nothing Then
                Dim CurrencyCode As String = (From PS In DataContext.Set(Of PayrollSetup)()
                                              Where PS.ClusterCode = ClusterCode And PS.PropertyCode = PropertyCode
                                              Select PS.MasterCurrencyCode).FirstOrDefault()
                If CurrencyCode Is Nothing Then Return Nothing
                Dim Currency = DataContext.Set(Of Currency)().FirstOrDefault(Function(C) C.ClusterCode = ClusterCode And C.CurrencyCode = CurrencyCode)
                If Currency Is Nothing Then Return Nothing
                _MasterCurrency = New CurrencyView With {
                    .CurrencyCode = Currency.CurrencyCode,
                    .CurrencyName = If(DisplayAlternateNames AndAlso Not String.IsNullOrEmpty(Currency.CurrencyNameAlternate), Currency.CurrencyNameAlternate, Currency.CurrencyName),
                    .CurrencyDecimals = Currency.CurrencyDecimals,
                    .CurrencyFormat = "#,##0." & New String("0"c, Currency.CurrencyDecimals)}
            End If
            Return _MasterCurrency
        End Get
    End Property
#End Region

#Region "Periods"
    ''' <summary>The pay months ("MM/yyyy") the report covers; CreatePayMonthList fills it.</summary>
    Protected ConsideredPayrollMonths As New List(Of String)

    Private _PayMonth As String
    Private _FromPayMonth As String
    Private _ToPayMonth As String

    ''' <summary>The last payroll month of the property: design view shows it instead of the filter's months.</summary>
    Private Function LastPayrollMonth() As PayrollMonth
        Return Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode).Last()
    End Function

    Public ReadOnly Property PayMonth() As String
        Get
            If _PayMonth Is Nothing Then
                _PayMonth = If(DesignView, LastPayrollMonth().PayMonth, Helper.GetPayMonth(FilterCriteiraObj))
            End If
            Return _PayMonth
        End Get
    End Property

    Public ReadOnly Property FromPayMonth() As String
        Get
            If _FromPayMonth Is Nothing Then
                _FromPayMonth = If(DesignView, LastPayrollMonth().PayMonth, Helper.GetFromPayMonth(FilterCriteiraObj))
            End If
            Return _FromPayMonth
        End Get
    End Property

    Public ReadOnly Property ToPayMonth() As String
        Get
            If _ToPayMonth Is Nothing Then
                _ToPayMonth = If(DesignView, LastPayrollMonth().PayMonth, Helper.GetToPayMonth(FilterCriteiraObj))
            End If
            Return _ToPayMonth
        End Get
    End Property

    ''' <summary>The filter's from date; design view takes the first date of the last payroll month.</summary>
    Public ReadOnly Property FromDate() As Date?
        Get
            If DesignView Then Return LastPayrollMonth().FirstDate
            Return Helper.GetFromDate(FilterCriteiraObj)
        End Get
    End Property

    Public ReadOnly Property ToDate() As Date?
        Get
            If DesignView Then Return LastPayrollMonth().EndDate
            Return Helper.GetToDate(FilterCriteiraObj)
        End Get
    End Property

    Public ReadOnly Property YTD() As Boolean
        Get
            Return Helper.GetYTD(FilterCriteiraObj)
        End Get
    End Property

    Private _PayMonthListCreated As Boolean

    Public Sub ClearPayMonthList()
        _PayMonthListCreated = False
    End Sub

    ''' <summary>
    ''' Fills ConsideredPayrollMonths once: the pay month, or with year-to-date (or a report showing the months
    ''' in between) every month of the span (AddPayMonthsToList); design view takes the last payroll month.
    ''' </summary>
    Public Sub CreatePayMonthList(Period As PeriodEnum)
        If _PayMonthListCreated Then Exit Sub
        ConsideredPayrollMonths.Clear()
        If DesignView Then
            ConsideredPayrollMonths.Add(LastPayrollMonth().PayMonth)
        ElseIf YTDBehavior Or YTD Or ShowPayMonthsInBetween Then
            AddPayMonthsToList(Period)
        ElseIf Period = PeriodEnum.ByPayMonth Then
            ConsideredPayrollMonths.Add(CInt(PayMonth.Substring(0, 2)).ToString().PadLeft(2, "0"c) & "/" & PayMonth.Substring(3, 4))
        End If
        _PayMonthListCreated = True
    End Sub

    ''' <summary>January up to the pay month, else every month from FromPayMonth to ToPayMonth.</summary>
    Public Sub AddPayMonthsToList(Period As PeriodEnum)
        If _PayMonthListCreated Then Exit Sub
        If Period = PeriodEnum.ByPayMonth Then
            Dim FirstMonth As Date, LastMonth As Date
            If CheckPayMonth(PayMonth) Then
                LastMonth = New Date(CInt(PayMonth.Substring(3, 4)), CInt(PayMonth.Substring(0, 2)), 1)
                FirstMonth = New Date(LastMonth.Year, 1, 1)
            ElseIf CheckPayMonth(FromPayMonth) And CheckPayMonth(ToPayMonth) Then
                FirstMonth = New Date(CInt(FromPayMonth.Substring(3, 4)), CInt(FromPayMonth.Substring(0, 2)), 1)
                LastMonth = New Date(CInt(ToPayMonth.Substring(3, 4)), CInt(ToPayMonth.Substring(0, 2)), 1)
            Else
                _PayMonthListCreated = True
                Exit Sub
            End If
            Dim Month As Date = FirstMonth
            While Month <= LastMonth
                ConsideredPayrollMonths.Add(Month.ToString("MM") & "/" & Month.Year.ToString())
                Month = Month.AddMonths(1)
            End While
        End If
        _PayMonthListCreated = True
    End Sub

    ''' <summary>True for a pay month written "MM/yyyy".</summary>
    Public Function CheckPayMonth(PayMonth As String) As Boolean
        Return Not String.IsNullOrEmpty(PayMonth) AndAlso PayMonth.Length = 7 AndAlso PayMonth(2) = "/"c AndAlso
               Integer.TryParse(PayMonth.Substring(0, 2), 0) AndAlso Integer.TryParse(PayMonth.Substring(3, 4), 0)
    End Function
#End Region

#Region "Lexicon and business managers"
    Private _Lexicon As Lexicon
    Public ReadOnly Property Lexicon As Lexicon
        Get
            If _Lexicon Is Nothing Then _Lexicon = New Lexicon()
            Return _Lexicon
        End Get
    End Property

    ' Each is created on first use and shares this report's DataContext, as in the custom data sources.
    Private _HR As Global.Raldano.Bayan.Business.HR.HR
    Public ReadOnly Property HR As Global.Raldano.Bayan.Business.HR.HR
        Get
            If _HR Is Nothing Then _HR = New Global.Raldano.Bayan.Business.HR.HR(DataContext)
            Return _HR
        End Get
    End Property

    Private _ST As Global.Raldano.Bayan.Business.ST.ST
    Public ReadOnly Property ST As Global.Raldano.Bayan.Business.ST.ST
        Get
            If _ST Is Nothing Then _ST = New Global.Raldano.Bayan.Business.ST.ST(DataContext)
            Return _ST
        End Get
    End Property

    Private _PR As Global.Raldano.Bayan.Business.PR.PR
    Public ReadOnly Property PR As Global.Raldano.Bayan.Business.PR.PR
        Get
            If _PR Is Nothing Then _PR = New Global.Raldano.Bayan.Business.PR.PR(DataContext)
            Return _PR
        End Get
    End Property

    Private _TK As Global.Raldano.Bayan.Business.TK.TK
    Public ReadOnly Property TK As Global.Raldano.Bayan.Business.TK.TK
        Get
            If _TK Is Nothing Then _TK = New Global.Raldano.Bayan.Business.TK.TK(DataContext)
            Return _TK
        End Get
    End Property
#End Region

End Class
End Namespace
