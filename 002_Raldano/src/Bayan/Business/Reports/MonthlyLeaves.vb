Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Reports
Imports WorkTimeCalc = Raldano.Bayan.Business.TK.WorkTimeCalculator
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.Reports
    Partial Public Class MonthlyLeaves
        Inherits BayanReportBase

        ''' <summary>
        ''' The filter mode is always TK, the same category as the TK records that
        ''' GetMonthlyLeavesDS loads as its starting rows.
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.TK
            End Get
        End Property

        Public ReadOnly Property LeaveTypesList() As List(Of String)
            Get
                ' The list is built on first use and then kept, so later changes to
                ' FilterCriteiraObj on the same instance are not seen. The Where in
                ' GetMonthlyLeavesDS reads it for each row, and the cache keeps that to one build.
                If _LeaveTypesList Is Nothing Then
                    _LeaveTypesList = Helper.GetVacationTypeList(FilterCriteiraObj, Lexicon.GetLexiconText("LeaveType"))
                End If

                Return _LeaveTypesList
            End Get
        End Property
        ''' <summary>
        ''' Backing field for LeaveTypesList. It stays Nothing until the property is first read and
        ''' is never reset afterwards.
        ''' </summary>
        Private _LeaveTypesList As List(Of String)

        ''' <summary>
        ''' The returned list always holds exactly one entry, the leave rows. The report takes no
        ''' second data source.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)

            If Not ValidFilters Then Throw New ReportException
            Dim Datasource = New List(Of System.Collections.IEnumerable)
            ' Building the rows runs every load and join at this point, so a failing load surfaces
            ' from getDatasource rather than later during rendering.
            Dim MonthlyLeavesDS = GetMonthlyLeavesDS()

            Datasource.Add(MonthlyLeavesDS)

            Return Datasource
        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' Cluster, property and session must all be non-empty, and the pay month must pass
                ' CheckPayMonth. Otherwise getDatasource throws before any data is loaded.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Both arguments pass straight to BayanReportBase. This class keeps no state of its own
        ''' apart from the cached leave type list.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The report definition comes back as raw bytes for MonthlyLeaves_rpt, the same report
        ''' enum that ReportMainTitle uses.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.MonthlyLeaves_rpt)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As Raldano.Bayan.Business.Reports.BaseProcessingMethod
            ' Each of the six control types gets its own empty list first, so every key exists in
            ' the dictionary before any panel name is added under it.
            Dim Controls As New Dictionary(Of ReportControlType, List(Of String))
            Controls(ReportControlType.DetailedHeader) = New List(Of String)
            Controls(ReportControlType.SummarizedHeader) = New List(Of String)
            Controls(ReportControlType.DetailedData) = New List(Of String)
            Controls(ReportControlType.SummarizedData) = New List(Of String)
            Controls(ReportControlType.DetailedGroup) = New List(Of String)
            Controls(ReportControlType.SummarizedGroup) = New List(Of String)

            ' The detailed and summarized lists name the same groups in the same order. Keep the
            ' two in step when adding or moving a group.
            Controls(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            ' Detailed groups nest in the order vacation type, level 1, level 2, level 3 and
            ' occupation. Only the detailed header and data band sit outside this group list.
            Controls(ReportControlType.DetailedGroup).Add("DetailVacationGroupHeaderPanel")
            Controls(ReportControlType.DetailedGroup).Add("DetailLevel1GroupHeaderPanel")
            Controls(ReportControlType.DetailedGroup).Add("DetailLevel2GroupHeaderPanel")
            Controls(ReportControlType.DetailedGroup).Add("DetailLevel3GroupHeaderPanel")
            Controls(ReportControlType.DetailedGroup).Add("DetailOccupationGroupHeaderPanel")
            Controls(ReportControlType.DetailedData).Add("DetailDataBandPanel")

            Controls(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")
            Controls(ReportControlType.SummarizedGroup).Add("SummarizedVacationGroupHeaderPanel")
            Controls(ReportControlType.SummarizedGroup).Add("SummarizedLevel1GroupHeaderPanel")
            Controls(ReportControlType.SummarizedGroup).Add("SummarizedLevel2GroupHeaderPanel")
            Controls(ReportControlType.SummarizedGroup).Add("SummarizedLevel3GroupHeaderPanel")
            Controls(ReportControlType.SummarizedGroup).Add("SummarizedlOccupationGroupHeaderPanel")
            Controls(ReportControlType.SummarizedData).Add("SummarizedDataBandPanel")

            ' The whole dictionary goes to the processing method in one piece, and it is the only
            ' place these panel names are used in this class.
            Return New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod(Controls)
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' Only the pay month is offered, and it may fall outside the current period.
            FilterCriteiraObj.DateSelectionList.Add(New Raldano.Bayan.Business.Reports.FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        ''' <summary>
        ''' The grouping choices are bit flags joined with Or: the three admin unit levels plus
        ''' employee. Removing one flag removes only that choice.
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()
            'Add Group Options
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()

            ' Employees and employee types are the only multi-selection lists offered.
            ' ReportSubTitle1 prints the chosen employee types.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)

        End Sub

        Public Overrides Sub RegisterOptions()

            Helper.RegisterDefualtOptions(FilterCriteiraObj)
            ' The defaults are registered first, and the Hijri date option is then added on top of
            ' them.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

        End Sub

        Public Overrides Sub RegisterPrintOptions()

            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)

        End Sub

        Public Overrides Sub RegisterSortingOptions()

            ' Only these two sorts are registered. RegisterVariables turns the chosen one into the
            ' SortByCode flag.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title carries the pay month as its detail part, matching the single
                ' date option registered for this report.
                Return GetReportMainTitle(ReportEnum.MonthlyLeaves_rpt, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                ' The first subtitle shows the employee types chosen in the multi-selection
                ' filter.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()

            ' True only when the employee-number sort is chosen. Any other choice, including
            ' employee name, gives False.
            ReportVariables.Add("SortByCode", CBool(FilterCriteiraObj.SortingSelectionOption.Value = ReportSortingOption.EmployeeNumber))

        End Sub

        ''' <summary>
        ''' Builds one view row per matching TK record. NoOfHours is the minute difference divided
        ''' by 60D, so a start of 08:00 and an end of 10:30 give 150 / 60 = 2.5. A record with no
        ''' EndDate gets 0 hours and TimeOut of Nothing. VacationHours copies NoOfHours rounded to
        ''' two places only when TransTypeCode is "L", and is 0 for any other code.
        ''' MaxMonthlyLeaveHours is 0 when the record has no vacation type code or the type has no
        ''' maximum. VacationTypeName uses LeaveNameAlternate when DisplayAlternateNames is set and
        ''' LeaveName otherwise.
        ''' </summary>
        Private Function GetMonthlyLeavesDS() As List(Of MonthlyLeavesView)
            Dim eTKList As IEnumerable(Of TKRecord)
            Dim eLeaveList As IEnumerable(Of MonthlyLeavesView)

            ' TK records are the starting set, and employees and leave rows are joined onto them.
            ' Leave rows are always loaded with SourceEnum.ReportingService, whatever source was
            ' given to the constructor. Only records whose vacation type code appears in
            ' LeaveTypesList are kept.
            eTKList = LoadTKRecords()

            ' Records join employees on cluster, property and employee number, so a record with no
            ' matching employee is dropped. Leave rows are then left-joined on those keys plus
            ' vacation type; a record with no leave row keeps L as Nothing and gets zero total,
            ' deducted hours and deducted days. If several leave rows match, the record appears
            ' once for each.
            eLeaveList = eTKList.Join(LoadEmployeeList(), Function(TK) New With {Key TK.ClusterCode, Key TK.PropertyCode, Key TK.EmployeeNumber}, Function(E) New With {Key E.ClusterCode, Key E.PropertyCode, Key E.EmployeeNumber}, Function(TK, E) New With {Key .TK = TK, Key .E = E}).GroupJoin(LoadLeaves(SourceEnum.ReportingService), Function(c) New With {Key c.TK.ClusterCode, Key c.TK.PropertyCode, Key c.TK.VacationTypeCode, Key c.TK.EmployeeNumber}, Function(ML) New With {Key ML.ClusterCode, Key ML.PropertyCode, Key ML.VacationTypeCode, Key .EmployeeNumber = ML.EmployeeNumber}, Function(c, L) New With {Key c.TK, Key c.E, Key .Lgroup = L}).SelectMany(Function(c) c.Lgroup.DefaultIfEmpty, Function(c, L) New With {Key c.TK, Key c.E, c.Lgroup, Key .L = L}).Where(Function(c) LeaveTypesList.Contains(c.TK.VacationTypeCode)).Distinct().Select(Function(c) New MonthlyLeavesView With {.ClusterCode = c.TK.ClusterCode, .PropertyCode = c.TK.PropertyCode, .EmployeeNumber = c.TK.EmployeeNumber, .EmployeeName = c.E.EmployeeName, .OccupationCode = c.E.OccupationCode, .OccupationName = c.E.OccupationName, .UnitCode = c.E.UnitCode, .UnitName = c.E.UnitName, .RecordOrder = c.E.RecordOrder, .Level1UnitCode = c.E.Level1UnitCode, .Level1UnitName = c.E.Level1UnitName, .Level1RecordOrder = c.E.Level1RecordOrder, .Level2UnitCode = c.E.Level2UnitCode, .Level2UnitName = c.E.Level2UnitName, .Level2RecordOrder = c.E.Level2RecordOrder, .Level3UnitCode = c.E.Level3UnitCode, .Level3UnitName = c.E.Level3UnitName, .Level3RecordOrder = c.E.Level3RecordOrder, .VacationTypeCode = c.TK.VacationTypeCode, .DateIn = c.TK.StartDate, .DateOut = c.TK.EndDate, .TimeIn = c.TK.StartDate.TimeOfDay, .TimeOut = If(c.TK.EndDate IsNot Nothing, CType(c.TK.EndDate, Date).TimeOfDay, Nothing), .NoOfHours = If(c.TK.EndDate Is Nothing, 0, If(DateDiff(DateInterval.Minute, c.TK.StartDate, c.TK.EndDate.Value) / 60D = 0, 0, DateDiff(DateInterval.Minute, c.TK.StartDate, c.TK.EndDate.Value) / 60D)), .VacationHours = Math.Round(If(c.TK.TransTypeCode = "L", CType(.NoOfHours, Decimal), 0), 2), .TotalHours = If(c.L Is Nothing, 0, CType(c.L.TotalHours, Decimal)), .DeductedHours = If(c.L Is Nothing, 0, CType(c.L.DeductedHours, Decimal)), .DeductedDays = If(c.L Is Nothing, 0, CType(c.L.DeductedDays, Decimal)), .MaxMonthlyLeaveHours = If(c.TK.VacationTypeCode Is Nothing OrElse Not c.TK.VacationType.MaxMonthlyLeaveHours.HasValue, 0, c.TK.VacationType.MaxMonthlyLeaveHours), .VacationTypeName = If(c.TK.VacationTypeCode Is Nothing, Nothing, If(Not DisplayAlternateNames, c.TK.VacationType.LeaveName, c.TK.VacationType.LeaveNameAlternate))}).Distinct()

            ' ToList runs the whole query here, once per call.
            Return eLeaveList.ToList()
        End Function
    End Class
End Namespace
