' The key HR statistics report's data preparation (KeyHumanResourcesStatisticsReport.vb and KeyHumanResourcesStatisticsReport.GrowthTransfersAndNewHires.vb hold its row
' builders): the report's entry, its filters, the year's months, the employee
' profiles, last year's employees, the grades, the total head count row and the row-name enums. It follows the
' sibling line's KeyHumanResourcesStatisticsReport (002 Bayan) in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class KeyHumanResourcesStatisticsReport

    Private Shared ReadOnly MonthFieldNames As String() = {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"}

    ''' <summary>The last date of each considered pay month.</summary>
    Private PayMonthLastDates As Dictionary(Of String, Date)
    ''' <summary>The employees the filter keeps in each considered pay month (key EmployeeNumber_PayMonth).</summary>
    Private PaidEmployees As HashSet(Of String)
    Private _Grades As List(Of GradesView)
    ''' <summary>The month FillServiceStatistics is filling (its loop's variable).</summary>
    Private month As PayrollMonthNameView

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
        January = "01" : February = "02" : March = "03" : April = "04" : May = "05" : June = "06"
        July = "07" : August = "08" : September = "09" : October = "10" : November = "11" : December = "12"
    End Sub

#Region "Types"

    Public Enum RemunerationMonth
        January = 1
        February
        March
        April
        May
        June
        July
        August
        September
        October
        November
        December
    End Enum

    Public Enum KeyName
        TotalHeadCount = 1
        NumberOfNationalities
        NumberOfLocalEmployees
        LessthanOneYearOfService
        OneToTwoYearsOfService
        TwoToThreeYearsOfService
        ThreeToFiveYearsOfService
        FiveToTenYearsOfService
        TenToFourteenYearsOfService
        FourteenToNineteenYearsOfService
        MorethanTwintyYearsOfService
        TotalHeadCountLastYearAndGrowth
        TotalNumberOfTransfersIn
        TotalNumberOfPromotions
        TotalNumberOfTransfersExternal
    End Enum

    Public Enum MainGroupName
        DEMOGRAPHICS = 1
        PROMOTIONSANDNEWHIRES
    End Enum

    Public Enum SubGroupName
        NoGroup = 1
        ByGrade
        NewHireByGrade
        ByGender
        ByService
        HeadCountLastYear
    End Enum

    ''' <summary>One employee of the report's year: the first pay month the filter keeps him in, his grade then and his working dates.</summary>
    Public Class EmployeeProfileView
        Public Property EmployeeNumber As String
        Public Property PayMonth As String
        Public Property Grade As String
        Public Property StartWorkDate As Date?
        Public Property EndWorkDate As Date?
        ''' <summary>Started inside that pay month after an earlier corporate start: transferred in.</summary>
        Public Property TransferInByDate As Boolean
    End Class

    ''' <summary>A month of the report's year; Month tells that it is one of the months up to the pay month.</summary>
    Public Class PayrollMonthNameView
        Public Property MonthNumber As String
        Public Property Year As String
        Public Property PayMonth As String
        Public Property Month As Boolean
    End Class

#End Region

#Region "Report"

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    ''' <summary>January up to the pay month.</summary>
    Public Overrides ReadOnly Property YTDBehavior As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        If Not ValidFilters Then Throw New ReportException
        PrepareData()
        FillTotalEmployeesRow()
        FillServiceStatistics()
        FillTotalHeadCountLastYearAndGrowth()
        FillTotalNumberOfTransfers()
        FillTotalNewHireByGrade()
        Return New List(Of IEnumerable) From {KeyHumanResourcesStatisticsList}
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            Return Not (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth))
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return GetReprot(ReportEnum.KeyHumanResourcesStatistics)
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
        Return Nothing
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' The statistics run from January up to the chosen pay month.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}, Lexicon.GetLexiconText("UpTo")))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
    End Sub

    Public Overrides Sub RegisterSortingOptions()
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(ReportEnum.KeyHumanResourcesStatistics, MainTitleDetailPartEnum.UpToPayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides Sub RegisterVariables()
        ReportVariables.Add("UpToMonth", CInt(PayMonth.Split("/"c)(0)))
    End Sub

#End Region

#Region "Prepare Data"

    ''' <summary>
    ''' The months January to the pay month, the year's twelve months, the employees the filter keeps in
    ''' each of them (one profile each, from his first month), last year's employees and the rows' list.
    ''' </summary>
    Private Sub PrepareData()
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Months = ConsideredPayrollMonths.ToList()
        Dim Year = PayMonth.Substring(3, 4)
        PayMonthLastDates = DataContext.Set(Of PayrollMonth)().Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And Months.Contains(P.PayMonth)).ToList().
            ToDictionary(Function(P) P.PayMonth, Function(P) P.LastDate)
        Monthlist = Enumerable.Range(1, 12).Select(Function(M) M.ToString("00")).
            Select(Function(Number) New PayrollMonthNameView With {.MonthNumber = Number, .Year = Year, .PayMonth = Number & "/" & Year, .Month = Months.Contains(Number & "/" & Year)}).ToList()

        Dim Payrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, Months, GetFilterView(True)).ToList()
        PaidEmployees = New HashSet(Of String)(Payrolls.Select(Function(MP) MP.EmployeeNumber & "_" & MP.PayMonth))
        Dim Employees = DataContext.Set(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).ToList().ToDictionary(Function(E) E.EmployeeNumber)
        EmployeeProfiles = New List(Of EmployeeProfileView)
        For Each First In Payrolls.Where(Function(MP) Employees.ContainsKey(MP.EmployeeNumber)).GroupBy(Function(MP) MP.EmployeeNumber).
                              Select(Function(G) G.OrderBy(Function(MP) Months.IndexOf(MP.PayMonth)).First())
            Dim E = Employees(First.EmployeeNumber)
            Dim LastDate = If(PayMonthLastDates.ContainsKey(First.PayMonth), PayMonthLastDates(First.PayMonth), GetDate(First.PayMonth))
            EmployeeProfiles.Add(New EmployeeProfileView With {
                .EmployeeNumber = E.EmployeeNumber, .PayMonth = First.PayMonth, .Grade = If(First.GradeCode, E.GradeCode),
                .StartWorkDate = E.StartDate, .EndWorkDate = E.TerminationDate,
                .TransferInByDate = E.StartDate.Year = LastDate.Year AndAlso E.StartDate.Month = LastDate.Month AndAlso E.CorporateStartDate.HasValue AndAlso E.CorporateStartDate.Value < E.StartDate})
        Next

        ' Last year's employees of the same types, units and selection: by pay month (MM/yyyy_EmployeeNumber) and by month number (MM_EmployeeNumber).
        Dim LastYear = (CInt(Year) - 1).ToString()
        Dim Selected = GetEmployeesFilter(True).Select(Function(F) F.EmployeeNumber).ToList()
        Dim Types = GetEmployeeTypesFilter().Select(Function(T) T.EmployeeTypeCode).ToList()
        Dim Units = GetAdminUnitsFilter().Select(Function(U) U.UnitID).ToList()
        Dim LastYearPayrolls = DataContext.Set(Of MonthlyPayroll)().Where(Function(MP) MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And MP.PayMonth.EndsWith("/" & LastYear)).ToList().
            Where(Function(MP) Selected.Contains(MP.EmployeeNumber) AndAlso Types.Contains(MP.EmployeeTypeCode) AndAlso Units.Contains(If(MP.UnitID, 0))).ToList()
        PreviousYearEmployee = New Dictionary(Of String, PreviousYearEmployeeView)
        PreviousYearCurrentEmployee = New Dictionary(Of String, PreviousYearEmployeeView)
        For Each MP In LastYearPayrolls
            Dim Key = MP.PayMonth & "_" & MP.EmployeeNumber
            If Not PreviousYearEmployee.ContainsKey(Key) Then PreviousYearEmployee.Add(Key, New PreviousYearEmployeeView With {.Key = Key})
            Key = MP.PayMonth.Substring(0, 2) & "_" & MP.EmployeeNumber
            If Not PreviousYearCurrentEmployee.ContainsKey(Key) Then PreviousYearCurrentEmployee.Add(Key, New PreviousYearEmployeeView With {.Key = Key})
        Next

        TotalHeadCountRow = New KeyHumanResourcesStatisticsView
        KeyHumanResourcesStatisticsList = New List(Of KeyHumanResourcesStatisticsView)
    End Sub

    ''' <summary>The grades of the property, by code.</summary>
    Public ReadOnly Property Grades As List(Of GradesView)
        Get
            If _Grades Is Nothing Then
                _Grades = DataContext.Set(Of Grade)().Where(Function(G) G.ClusterCode = ClusterCode And G.PropertyCode = PropertyCode).OrderBy(Function(G) G.GradeCode).ToList().
                    Select(Function(G) New GradesView With {.ClusterCode = G.ClusterCode, .PropertyCode = G.PropertyCode, .GradeCode = G.GradeCode,
                                                            .GradeName = If(DisplayAlternateNames, G.GradeNameAlternate, G.GradeName)}).ToList()
            End If
            Return _Grades
        End Get
    End Property

    ''' <summary>The years of service from the start date to the end date, or to the pay month's last date while still working.</summary>
    Private Function ComputeEmployeeService(StartWorkDate As Date?, EndWorkDate As Date?) As Double
        If Not StartWorkDate.HasValue Then Return 0
        Dim UpTo = If(EndWorkDate, If(PayMonthLastDates.ContainsKey(PayMonth), PayMonthLastDates(PayMonth), GetDate(PayMonth)))
        Return DateDiff(DateInterval.Day, StartWorkDate.Value, UpTo) / 365
    End Function

    ''' <summary>The last day of the pay month ("MM/yyyy").</summary>
    Private Function GetDate(PayMonth As String) As Date
        Return New Date(CInt(PayMonth.Substring(3, 4)), CInt(PayMonth.Substring(0, 2)), 1).AddMonths(1).AddDays(-1)
    End Function

#End Region

#Region "Rows"

    Public Function GetRecordName(EnumValue As MainGroupName) As String
        Return Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.HumanResourcesStatisticsGroupTypes).GetString("I" & CInt(EnumValue).ToString.PadLeft(2, "0"c))
    End Function
    Public Function GetRecordName(EnumValue As SubGroupName) As String
        Return Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.HumanResourcesStatisticsSubGroupTypes).GetString("I" & CInt(EnumValue).ToString.PadLeft(2, "0"c))
    End Function
    Public Function GetRecordName(EnumValue As KeyName) As String
        Return Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.HumanResourcesStatisticsRowTypes).GetString("I" & CInt(EnumValue).ToString.PadLeft(2, "0"c))
    End Function

    ''' <summary>The head count of each month of the year: the employees the filter keeps in its pay month.</summary>
    Private Sub FillTotalEmployeesRow()
        With TotalHeadCountRow
            .MainGroupCode = MainGroupName.DEMOGRAPHICS
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = SubGroupName.NoGroup
            .SubGroupName = GetRecordName(SubGroupName.NoGroup)
            .Key = KeyName.TotalHeadCount
            .Decription = GetRecordName(KeyName.TotalHeadCount)
            .FillCaptions(MasterCurrency.CurrencyName)
        End With
        For Each MonthRow In Monthlist
            Dim Month = MonthRow.PayMonth
            CallByName(TotalHeadCountRow, MonthFieldNames(CInt(MonthRow.MonthNumber) - 1) & "Value", CallType.Let, CStr(PaidEmployees.Where(Function(K) K.EndsWith("_" & Month)).Count()))
        Next
        KeyHumanResourcesStatisticsList.Add(TotalHeadCountRow)
    End Sub

#End Region

End Class

End Namespace
