' Builds a daily subtractive-hours report on top of the timekeeping sheet report base. It
' registers the filter, grouping, sorting, option and print choices the report form offers, and
' supplies the report layout and titles. getDatasource first checks ValidFilters, then reads the
' employee and employee-type multi-selection flags and resets the status codes before it returns
' its list of data sets. ShiftPeriod turns every shift break of the current cluster and property
' into dated periods for one day. The two query properties load their data on first read and keep
' it for the life of the instance.
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Enums
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Reports


Namespace Bayan.Business.Reports

    Public Class DailySubtractiveHoursReport
        Inherits BayanTKSheetReportBase

#Region "Fields"
        ''' <summary>
        ''' Filled in getDatasource from the base indexer for the employee-types multi-selection,
        ''' which RegisterMultiSelectionOptions offers on the filter form.
        ''' </summary>
        Private ConsiderEmployeeTypesArray As Boolean
        Private ConsiderEmployeesArray As Boolean
        ''' <summary>
        ''' Refilled with the codes "C" and "T" on every getDatasource call. It is cleared first, so
        ''' repeated calls on the same instance keep exactly two entries instead of piling up
        ''' duplicates.
        ''' </summary>
        Private EmployeeStatus As New List(Of String)
        ''' <summary>
        ''' Backing field for TKShiftQry. It stays Nothing until the property is first read.
        ''' </summary>
        Private _TKShiftQry As IQueryable(Of TKshiftView)
        Private _TKRecordQry As IQueryable(Of TKRecord)

#End Region


        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)

            'Check valid filter
            If ValidFilters = False Then
                ' A plain Exception carries the text as its message, so no specific exception type
                ' marks an invalid filter.
                Throw New Exception("InvalidFilterException")
            End If

            ' Read only after validation passes. The indexer on the base gives a Boolean for each
            ' multi-selection flag registered in RegisterMultiSelectionOptions.
            ConsiderEmployeeTypesArray = Me(MultiSelectionArrays.EmployeeTypes)
            ConsiderEmployeesArray = Me(MultiSelectionArrays.Employees)
            EmployeeStatus.Clear()
            EmployeeStatus.Add("C")
            EmployeeStatus.Add("T")

            ' No data set is added before the return, so the caller receives an empty list.
            Dim MainList As New List(Of System.Collections.IEnumerable)
            Return MainList
        End Function

#Region "Valid Filters"
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' The checks run in order and the first failing one returns False. Nothing and an
                ' empty string both count as missing for the three codes.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then
                    Return False
                End If
                If (String.IsNullOrEmpty(SessionID) = True) Then
                    Return False
                End If
                If PayMonth Is Nothing Then
                    Return False
                End If
                If FromDate Is Nothing OrElse ToDate Is Nothing Then
                    Return False
                End If
                Return True
            End Get
        End Property
#End Region


#Region "CTR"
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#End Region


#Region "Pripreties"
        Public ReadOnly Property TKShiftQry As IQueryable(Of TKshiftView)
            Get
                ' The query is built once per instance, so filters changed after the first read do
                ' not rebuild it. If GetTKShiftDS gives Nothing, the next read tries again.
                If (Me._TKShiftQry Is Nothing) Then
                    Me._TKShiftQry = GetTKShiftDS()
                End If

                Return Me._TKShiftQry
            End Get
        End Property

        Public ReadOnly Property TKRecordQry As IQueryable(Of TKRecord)
            Get
                ' Same lazy pattern as TKShiftQry: GetTKRecordDS runs on the first read, and the
                ' result is reused until the field is set back to Nothing.
                If (Me._TKRecordQry Is Nothing) Then
                    Me._TKRecordQry = GetTKRecordDS()
                End If

                Return Me._TKRecordQry
            End Get
        End Property
#End Region


        ''' <summary>
        ''' return list of Periods of the Shift ,
        ''' it has Shift Start to End without Break ( if there is break ,
        ''' it returns two separated peroids
        ''' When a Shift Break appear on 2 Days ,
        ''' </summary>
        ''' <param name="TheDate"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ShiftPeriod(TheDate As DateTime) As List(Of ShiftPeriodView)

            ' A time is moved to the day after TheDate when its hour is less than the hour of the
            ' shift's StartTime, and only hours are compared. For a shift starting 22:00 with a
            ' break 01:00–01:30, 1 < 22, so both ends fall on the next day. A break at 22:10 in a
            ' shift starting 22:30 stays on TheDate because both hours are 22.
            Dim ShiftBreakList As List(Of TKShiftBreak)

            ' Work periods run from each break's end to the start of the next break of the same
            ' shift (the earliest later StartTime), or to the shift end after the last break, so
            ' the time between breaks is covered. BreakNumber is 0,
            ' Paid is True and IsBreak is False because this is worked time, not a break.
            Dim Shift_Period_list As List(Of ShiftPeriodView)
            ' Holds one entry per break with its own BreakNumber and Paid values and IsBreak True.
            ' Take a shift 08:00–17:00 with breaks 12:00–13:00 and 15:00–15:15. This list holds
            ' 12:00–13:00 and 15:00–15:15, and the work-period list holds 13:00–15:00 and
            ' 15:15–17:00. The break-start list holds 12:00–15:00 plus a period starting at 15:00.
            Dim Break_Period_list As List(Of ShiftPeriodView)
            ' These periods start at the break's own StartTime, moved to the next day by the same
            ' hour rule. They end at the earliest later break start of the same shift, because of the
            ' Order By.
            Dim Break_Period_list2 As List(Of ShiftPeriodView)
            ' For the last break of a shift, the break-start query has no DefaultIfEmpty, so
            ' FirstOrDefault gives the default DateTime, whose time of day is 00:00. Its hour 0 is
            ' below any shift start hour above 0, so that period ends at midnight after TheDate.
            ' In the example above, that gives 15:00 to next-day 00:00.
            Dim Aggregate_Period_list As List(Of ShiftPeriodView)

            ' Every break is read through the report's DataContext and narrowed to the current
            ' ClusterCode and PropertyCode. Each next-break lookup below scans this whole list
            ' once per break, so n breaks cost about n² comparisons.
            Dim ShiftBrkCxt As New TKShiftBreakPrst(Me.DataContext)

            ' Times are joined with the date by taking the date part of TheDate and the time of
            ' day of the break time, so the result does not depend on the current culture.
            ShiftBreakList = (From SB In ShiftBrkCxt.GetAll
                              Where SB.ClusterCode = Me.ClusterCode And SB.PropertyCode = Me.PropertyCode).ToList

            ' {} Shift Breack
            Shift_Period_list = (From shift In ShiftBreakList
                                 Select (New With {.B = shift, ._StartTime = (From TS In ShiftBreakList Where TS.ClusterCode = shift.ClusterCode And TS.PropertyCode = shift.PropertyCode And TS.ShiftCode = shift.ShiftCode And TS.StartTime > shift.StartTime Order By TS.StartTime Select TS.StartTime).DefaultIfEmpty(shift.TKShift.EndTime).FirstOrDefault()}
                                  )).Select(Function(k) New ShiftPeriodView() With {.ClusterCode = k.B.ClusterCode,
                                                                                       .PropertyCode = k.B.PropertyCode,
                                                                                       .BreakNumber = 0,
                                                                                       .Paid = True,
                                                                                        .IsBreak = False,
                                                                                       .ShiftCode = k.B.ShiftCode,
                                                                                       .StartTime = If(DatePart(DateInterval.Hour, k.B.EndTime) < DatePart(DateInterval.Hour, k.B.TKShift.StartTime),
                                                                                                       DateAdd(DateInterval.Day, 1, JoinDateTime(TheDate, k.B.EndTime)),
                                                                                       JoinDateTime(TheDate, k.B.EndTime)),
                                                                                       .EndTime = If(DatePart(DateInterval.Hour, k._StartTime) < DatePart(DateInterval.Hour, k.B.TKShift.StartTime),
                                                                                                       DateAdd(DateInterval.Day, 1, JoinDateTime(TheDate, k._StartTime)),
                                                                                       JoinDateTime(TheDate, k._StartTime))
                                                                                       }).ToList()

            ' {All Shift Break}
            Break_Period_list = (From SB In ShiftBreakList
                                 Select (New ShiftPeriodView() With {.ClusterCode = SB.ClusterCode,
                                                                    .PropertyCode = SB.PropertyCode,
                                                                    .BreakNumber = SB.BreakNumber,
                                                                    .Paid = SB.Paid,
                                                                     .IsBreak = True,
                                                                    .ShiftCode = SB.ShiftCode,
                                                                    .StartTime = If(DatePart(DateInterval.Hour, SB.StartTime) < DatePart(DateInterval.Hour, SB.TKShift.StartTime),
                                                                                   DateAdd(DateInterval.Day, 1, JoinDateTime(TheDate, SB.StartTime)),
                                                                                   JoinDateTime(TheDate, SB.StartTime)),
                                                                    .EndTime = If(DatePart(DateInterval.Hour, SB.EndTime) < DatePart(DateInterval.Hour, SB.TKShift.StartTime),
                                                                                  DateAdd(DateInterval.Day, 1, JoinDateTime(TheDate, SB.EndTime)),
                                                                                  JoinDateTime(TheDate, SB.EndTime))})).ToList()

            ' {} Shift Breack
            Break_Period_list2 = (From shift In ShiftBreakList
                                  Select (New With {.B = shift, ._StartTime = (From TS In ShiftBreakList Where TS.ClusterCode = shift.ClusterCode And TS.PropertyCode = shift.PropertyCode And TS.ShiftCode = shift.ShiftCode And TS.StartTime > shift.StartTime Order By TS.StartTime Select TS.StartTime).FirstOrDefault()}
                                   )).Select(Function(k) New ShiftPeriodView() With {.ClusterCode = k.B.ClusterCode,
                                                                                        .PropertyCode = k.B.PropertyCode,
                                                                                        .BreakNumber = 0,
                                                                                        .Paid = True,
                                                                                        .IsBreak = False,
                                                                                        .ShiftCode = k.B.ShiftCode,
                                                                                        .StartTime = If(DatePart(DateInterval.Hour, k.B.StartTime) < DatePart(DateInterval.Hour, k.B.TKShift.StartTime),
                                                                                                        DateAdd(DateInterval.Day, 1, JoinDateTime(TheDate, k.B.StartTime)),
                                                                                        JoinDateTime(TheDate, k.B.StartTime)),
                                                                                        .EndTime = If(DatePart(DateInterval.Hour, k._StartTime) < DatePart(DateInterval.Hour, k.B.TKShift.StartTime),
                                                                                                        DateAdd(DateInterval.Day, 1, JoinDateTime(TheDate, k._StartTime)),
                                                                                        JoinDateTime(TheDate, k._StartTime))
                                                             }).ToList()
            ' The result is not sorted: work periods after each break come first, then the breaks,
            ' then the break-start periods. Entries from the first and third lists both carry
            ' BreakNumber 0, Paid True and IsBreak False, so those flags cannot tell them apart.
            ' With no breaks for the cluster and property, all three lists and the result are
            ' empty.
            Aggregate_Period_list = New List(Of ShiftPeriodView)
            Aggregate_Period_list.AddRange(Shift_Period_list)
            Aggregate_Period_list.AddRange(Break_Period_list)
            Aggregate_Period_list.AddRange(Break_Period_list2)

            Return Aggregate_Period_list

        End Function

        Private Function JoinDateTime(TheDate As DateTime, TheTime As DateTime) As DateTime
            ' Keeps only the calendar date of TheDate and adds the time of day of TheTime. For
            ' example, TheDate at 18:20 and TheTime at 13:45 give TheDate's date at 13:45; the
            ' 18:20 and TheTime's own date are both dropped.
            Return TheDate.Date.Add(TheTime.TimeOfDay)
        End Function

        Private Function GetDailySubtractiveHoursDS() As List(Of DailySubtractiveHoursView)
            Return Nothing
        End Function

        ''' <summary>
        ''' Affirms that this report must load the master report
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property


        ''' <summary>
        ''' Loads the Stimulsoft Report Form
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function LoadReport() As Byte()
            ' The layout bytes come from the shared Functions helper keyed by the
            ' DailySubtractiveHours entry of ReportEnum. The same entry also picks the main title
            ' in ReportMainTitle.
            Return Functions.GetReprot(ReportEnum.DailySubtractiveHours)
        End Function


        ''' <summary>
        ''' Affirms that this report must load the styles
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property


        ''' <summary>
        ''' Gets the process method to start the processing  
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function


        ''' <summary>
        ''' Regester the Date Filter Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterDateOptions()

            ' All three date options are enabled and accept dates outside the period. ValidFilters
            ' still demands PayMonth, FromDate and ToDate whichever option the user picks.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ByFromDateToDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ByPayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.CurrentDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))

        End Sub

        ''' <summary>
        ''' Regester the Grouping Filter Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterGroupingOptions()
            ' The flags are combined with Or into one bit set, so the three administrative-unit
            ' levels and the employee grouping are registered in a single call.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub


        Public Overrides Sub RegisterMultiSelectionOptions()
            ' These are the two flags that getDatasource later reads through the indexer into
            ' ConsiderEmployeesArray and ConsiderEmployeeTypesArray.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        ''' <summary>
        ''' Regester the Options Filter Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterOptions()
            ' The default options are registered first, then the Hijri dates and unapproved
            ' vacations options are appended to the same filter object.
            RegisterDefualtOptions(FilterCriteiraObj)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.IncludeUnApprovedVacations)

        End Sub

        ''' <summary>
        ''' Regester the Other Filter Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterOtherOptions()
            ' The ReportType type argument supplies the values offered for the report view choice.
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)

        End Sub

        ''' <summary>
        ''' Regester the Print Filter Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        ''' <summary>
        ''' Regester the Sort and Group Filter Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        ''' <summary>
        ''' Regester the Sort Filter Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is added before employee name, so it comes first among the
            ' registered sort choices.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub


#Region "Titles"

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The title takes its detail part from the from and to dates, which ValidFilters
                ' requires to be set.
                Return GetReportMainTitle(ReportEnum.DailySubtractiveHours, MainTitleDetailPartEnum.FromToDate)

            End Get
        End Property


        Public Overrides ReadOnly Property ReportSubTitle1 As String

            Get

                ' The subtitle describes the employee types filter, the same multi-selection that
                ' getDatasource reads into ConsiderEmployeeTypesArray.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)

            End Get

        End Property

#End Region

    End Class
End Namespace
