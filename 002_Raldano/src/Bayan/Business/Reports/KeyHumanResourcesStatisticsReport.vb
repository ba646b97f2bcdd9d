' Builds the Key Human Resources Statistics report as a list of rows, each holding one figure per
' calendar month. getDatasource checks the filters, loads the employee-type filter, runs
' PrepareData to fill the month list, new-hire start dates, employee profiles and previous-year
' employees, then appends the rows in a fixed order. The row fillers group EmployeeProfiles by
' PayMonth and write each count into the column picked by the month's MonthNumber. NewHireDic maps
' "EmployeeNumber_PayMonth" keys to the start date in force for that month, and the service-year
' helpers read it.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Reports
Namespace Bayan.Business.Reports
Partial Public Class KeyHumanResourcesStatisticsReport
    Inherits BayanReportBase

    Private HideGradeData As Boolean

    ''' <summary>
    ''' Months to report on; entries with an empty PayMonth are skipped by every row filler shown
    ''' here.
    ''' </summary>
    Private Monthlist As List(Of PayrollMonthNameView)
    ''' <summary>
    ''' Keyed by string; filled during PrepareData by PreparePreviousYearEmployees.
    ''' </summary>
    Private PreviousYearEmployee As Dictionary(Of String, PreviousYearEmployeeView)
    Private PreviousYearCurrentEmployee As Dictionary(Of String, PreviousYearEmployeeView)
    ''' <summary>
    ''' One entry per employee per pay month; the row fillers count these entries, so head counts
    ''' are counts of profile rows.
    ''' </summary>
    Private EmployeeProfiles As List(Of EmployeeProfileView)

#Region "Report Definitions"
    Private _VacationTypeCode As String
    Private FilterView As IQueryable(Of EmployeeTypeFilterView)
    Private _PayrollMonthQry As List(Of PayrollMonthView)
    Private _ServiceYearsByCorporateStartDateFlage As Boolean?
    Private _ZeroPercent As String
    Private _Grades As List(Of GradesView)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Loaded once and cached for the report's lifetime. Ordering by LastDate matters because
    ''' PerpareNewHireDic walks this list in order to split months before and after a movement.
    ''' </summary>
    Public ReadOnly Property PayrollMonthQry As List(Of PayrollMonthView)
        Get
            If _PayrollMonthQry Is Nothing Then
                With New PayrollMonthPrst(DataContext)
                    _PayrollMonthQry = .GetAll.Where(Function(PM) PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(PM.PayMonth)).Select(Function(PM) New PayrollMonthView With {.ClusterCode = PM.ClusterCode, .PropertyCode = PM.PropertyCode, .PayMonth = PM.PayMonth, .LastDate = PM.LastDate}).OrderBy(Function(x) x.LastDate).ToList
                End With
            End If
            Return _PayrollMonthQry
        End Get
    End Property
    Public ReadOnly Property ZeroPercent As String
        Get
            ' The cache is refilled whenever it is null or empty.
            If String.IsNullOrEmpty(_ZeroPercent) Then
                ' The "P1" format multiplies by 100 and shows one decimal place with the current
                ' culture's percent symbol, so the exact text depends on culture.
                _ZeroPercent = String.Format("{0:P1}", 0)
            End If
            Return _ZeroPercent
        End Get
    End Property
    Public ReadOnly Property VacationTypeCode As String
        Get
            If String.IsNullOrEmpty(_VacationTypeCode) Then
                ' The cache is refilled on any read while the stored code is null or empty.
                _VacationTypeCode = Helper.GetVacationTypeCode(FilterCriteiraObj, Lexicon.GetLexiconText("VacationType"))
            End If
            Return _VacationTypeCode
        End Get
    End Property
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides ReadOnly Property YTDBehavior As Boolean
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property PromotionReason As String
        Get
            Return "PRM"
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Throws ReportException before any data work if the filters are invalid. FilterView has to be
    ''' set before PrepareData, and all data has to be prepared before rows are built. The result
    ''' holds exactly one data source, the row list.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException
        End If
        FilterView = GetEmployeeTypesFilter()
        PrepareData()
        CreateKeyHumanResourcesStatisticsReportDS()

        Dim DSList As List(Of System.Collections.IEnumerable) = New List(Of System.Collections.IEnumerable)

        DSList.Add(KeyHumanResourcesStatisticsList)
        Return DSList
    End Function

#Region "Creating Table Rows"
    ''' <summary>
    ''' Each filler appends its row(s) to KeyHumanResourcesStatisticsList, so the call order here is
    ''' the row order in the report.
    ''' </summary>
    Private Sub CreateKeyHumanResourcesStatisticsReportDS()
        FillTotalEmployeesRow()
        FillNumberOfNationalities()
        FillNumberOfLocalEmployees()
        FillGradeStatistics()
        FillGenderStatistics()
        FillServiceStatistics()
        FillTotalHeadCountLastYearAndGrowth()
        FillTotalNumberOfTransfers()
        FillTotalNumberOfPromotions()
        FillTotalNewHireByGrade()
        FillTotalNumberOfTurnOver()
        FillFinancialImplications()
        FillFinancialRatios()
        FillOverTime()
        FillSickDays()
    End Sub

    ''' <summary>
    ''' Fills the shared TotalHeadCountRow instead of creating a new row. Example: three profiles
    ''' with February's PayMonth give FebruaryValue = "3". Months with no matching Monthlist entry
    ''' keep whatever value the row already had.
    ''' </summary>
    Private Sub FillTotalEmployeesRow()
        Dim EmployeeCount As Integer
        With TotalHeadCountRow
            .MainGroupCode = 1
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = 1
            .SubGroupName = GetRecordName(SubGroupName.NoGroup)
            .Key = 1
            .Decription = GetRecordName(KeyName.TotalHeadCount)
            .FillCaptions(MasterCurrency.CurrencyName)
            For Each MonthRow In Monthlist.Where(Function(M) Not String.IsNullOrEmpty(M.PayMonth)).ToList
                ' Matches profiles on PayMonth rather than on the month number; MonthNumber only
                ' selects which column to write.
                EmployeeCount = EmployeeProfiles.Where(Function(E) E.PayMonth = MonthRow.PayMonth).Count
                Select Case MonthRow.MonthNumber
                    Case January
                        .JanuaryValue = CStr(EmployeeCount)
                    Case February
                        .FebruaryValue = CStr(EmployeeCount)
                    Case March
                        .MarchValue = CStr(EmployeeCount)
                    Case April
                        .AprilValue = CStr(EmployeeCount)
                    Case May
                        .MayValue = CStr(EmployeeCount)
                    Case June
                        .JuneValue = CStr(EmployeeCount)
                    Case July
                        .JulyValue = CStr(EmployeeCount)
                    Case August
                        .AugustValue = CStr(EmployeeCount)
                    Case September
                        .SeptemberValue = CStr(EmployeeCount)
                    Case October
                        .OctoberValue = CStr(EmployeeCount)
                    Case November
                        .NovemberValue = CStr(EmployeeCount)
                    Case December
                        .DecemberValue = CStr(EmployeeCount)
                End Select
            Next
            KeyHumanResourcesStatisticsList.Add(TotalHeadCountRow)
        End With
    End Sub

    Private Sub FillNumberOfNationalities()
        Dim NationalitiesRow As New ReportViews.KeyHumanResourcesStatisticsView
        Dim NationalityCount As Integer
        With NationalitiesRow
            .MainGroupCode = 1
            .MainGroupName = GetRecordName(MainGroupName.DEMOGRAPHICS)
            .SubGroupCode = 1
            .SubGroupName = GetRecordName(SubGroupName.NoGroup)
            .Key = 2
            .Decription = GetRecordName(KeyName.NumberOfNationalities)
            .FillCaptions(MasterCurrency.CurrencyName)
            For Each MonthRow In Monthlist.Where(Function(M) Not String.IsNullOrEmpty(M.PayMonth)).ToList
                ' Counts distinct NationalityCode values, so codes A, A, B give 2. A Nothing code
                ' counts as one more distinct value.
                NationalityCount = EmployeeProfiles.Where(Function(E) E.PayMonth = MonthRow.PayMonth).Select(Function(E) E.NationalityCode).Distinct.Count
                Select Case MonthRow.MonthNumber
                    Case January
                        .JanuaryValue = CStr(NationalityCount)
                    Case February
                        .FebruaryValue = CStr(NationalityCount)
                    Case March
                        .MarchValue = CStr(NationalityCount)
                    Case April
                        .AprilValue = CStr(NationalityCount)
                    Case May
                        .MayValue = CStr(NationalityCount)
                    Case June
                        .JuneValue = CStr(NationalityCount)
                    Case July
                        .JulyValue = CStr(NationalityCount)
                    Case August
                        .AugustValue = CStr(NationalityCount)
                    Case September
                        .SeptemberValue = CStr(NationalityCount)
                    Case October
                        .OctoberValue = CStr(NationalityCount)
                    Case November
                        .NovemberValue = CStr(NationalityCount)
                    Case December
                        .DecemberValue = CStr(NationalityCount)
                End Select
            Next
            KeyHumanResourcesStatisticsList.Add(NationalitiesRow)
        End With
    End Sub

#End Region

#Region "Prepare Data"
    ''' <summary>
    ''' Order matters: the pay-month list must exist before the month list is built, and the
    ''' new-hire dictionary is filled before profiles and previous-year data are prepared.
    ''' </summary>
    Private Sub PrepareData()
        ' prepare payrollmonthlist 
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        'Fill Monthlist from Paymonthlist
        PreparePayrollMonths(PayMonth.Substring(3, 4))

        'Fill New hire Dic
        PerpareNewHireDic()
        'Fill Employee Profiles
        PrepareEmployeeProfiles()
        'Fill PreviousYearEmployee
        PreparePreviousYearEmployees()
    End Sub
#End Region

#Region "Helper Functions"

    ''' <summary>
    ''' Returns the start date recorded in NewHireDic for this employee and pay month, or the given
    ''' date if there is none. Unlike DetermineServiceYearCategory, it always looks up the override.
    ''' </summary>
    Private Function CorrectStartDate(EmployeeNumber As String,
                                      EmployeeStartDate As DateTime,
                                      PayMonth As String) As DateTime

        Dim Key As String = EmployeeNumber + "_" + PayMonth
        If NewHireDic.ContainsKey(Key) Then
            EmployeeStartDate = NewHireDic(Key)
        End If
        Return EmployeeStartDate
    End Function
    ''' <summary>
    ''' Returns the category key for the service row. Service years are whole days from the start
    ''' date to the month's LastDate, divided by 365. Example: 400 days gives about 1.1 years, which
    ''' returns 5.
    ''' </summary>
    Private Function DetermineServiceYearCategory(EmployeeNumber As String, EmployeeStartDate As DateTime, PayMonth As String, PayrollMonthLastDate As DateTime) As Integer
        ' for a given PayrollMonth with LastDate and NewHireDic
        ' reconstruct service data

        Dim Key As String
        Dim ServiceYear As Double
        ' The NewHireDic start date only replaces the employee's own date when this flag is True;
        ' a False flag keeps EmployeeStartDate as given.
        If ServiceYearsByCorporateStartDateFlage Then
            Key = EmployeeNumber + "_" + PayMonth
            If NewHireDic.ContainsKey(Key) Then
                EmployeeStartDate = NewHireDic(Key)
            End If

        End If
        ServiceYear = DateDiff(DateInterval.Day, EmployeeStartDate, PayrollMonthLastDate) / 365

        ' A start date after LastDate gives a negative value and also falls into category 4.
        If ServiceYear < 1 Then
            Return 4
        ElseIf ServiceYear >= 1 And ServiceYear < 2 Then
            Return 5
        ElseIf ServiceYear >= 2 And ServiceYear < 3 Then
            Return 6
        ElseIf ServiceYear >= 3 And ServiceYear < 5 Then
            Return 7
        ElseIf ServiceYear >= 5 And ServiceYear < 10 Then
            Return 8
        ElseIf ServiceYear >= 10 And ServiceYear < 14 Then
            Return 9
        ElseIf ServiceYear >= 14 And ServiceYear < 19 Then
            Return 10
        ElseIf ServiceYear >= 19 Then
            Return 11
        Else
            Throw New NotImplementedException
        End If
    End Function

    ''' <summary>
    ''' Records the start date in force for each considered payroll month. When the employee has no
    ''' entry yet for PayMonth, every month in PayrollMonthQry gets one: months before PayMonth get
    ''' PrevStartDate, and PayMonth and later get MovementDate. Example: months Jan–Apr with a
    ''' movement in Mar give Jan, Feb = PrevStartDate and Mar, Apr = MovementDate.
    ''' </summary>
    Private Sub PerpareNewHireDic(ByVal EmployeeNumber As String,
                                  ByVal MovementDate As DateTime,
                                  ByVal PrevStartDate As DateTime,
                                  ByVal PayMonth As String)

        Dim Key As String = EmployeeNumber + "_" + PayMonth
        If Not NewHireDic.ContainsKey(Key) Then
            Dim startDate As DateTime = PrevStartDate
            For Each pm In PayrollMonthQry

                If pm.PayMonth = PayMonth Then
                    ' startDate is never reset, so every later month in the ordered list keeps
                    ' MovementDate.
                    startDate = MovementDate
                End If
                Dim k As String = EmployeeNumber + "_" + pm.PayMonth
                NewHireDic.Add(k, startDate)
            Next
        Else
            ' Coming From Another branch where new hire data was added with start data from the latest movement 
            Dim InitStart As Boolean = False
            ' Only PayMonth and the months after it are overwritten with MovementDate; earlier
            ' months keep their previously stored dates. If PayMonth is not in PayrollMonthQry,
            ' nothing changes.
            For Each pm In PayrollMonthQry
                If InitStart Then
                    Dim k As String = EmployeeNumber + "_" + pm.PayMonth
                    NewHireDic(k) = MovementDate
                ElseIf pm.PayMonth = PayMonth Then
                    InitStart = True

                    Dim k As String = EmployeeNumber + "_" + pm.PayMonth
                    NewHireDic(k) = MovementDate

                End If

            Next
        End If

    End Sub

#End Region

End Class
End Namespace
