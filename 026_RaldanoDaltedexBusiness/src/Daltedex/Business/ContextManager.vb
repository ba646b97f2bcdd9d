Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business

    ''' <summary>
    ''' The data the attendance monitor (008's TK.Queries) reads, over the service's context: the
    ''' employees and admin units a user may watch, the daily sheets of a day, and the shifts,
    ''' attendance records, archived device transactions and mission destinations they are joined to.
    ''' </summary>
    Public Class ContextManager

        Private ReadOnly DataContext As DaltedexEntities
        ' The card numbers of the sheets GetTodayTKDailySheetsData or GetNextTKDailySheetsData read last.
        Private SheetCards As New HashSet(Of String)

        Public Sub New(DataContext As DaltedexEntities)
            Me.DataContext = DataContext
        End Sub

        ''' <summary>An employee found by the monitor's employee lookup, with the basic details the views show.</summary>
        Public Class EmployeeRow
            Public Property Employee As Employee
            Public Property BasicDetails As BasicDetails
        End Class

        ''' <summary>
        ''' The employees the lookup found (Rows) and the same employees once each (Groups), the side
        ''' the monitor joins the daily sheets onto by card number. Groups is read when the monitor
        ''' joins, after it has read the sheets, and holds only the employees whose card number is that
        ''' of a sheet read then: the store's joins drop an employee without a sheet, whose empty group
        ''' the monitor would otherwise read in memory.
        ''' </summary>
        Public Class DistinctEmployeesData
            Public Property Rows As List(Of EmployeeRow)
            Public Property Groups As IEnumerable(Of EmployeeRow)
        End Class

        ''' <summary>An admin unit found by the monitor's unit lookup.</summary>
        Public Class AdminUnitRow
            Public Property UnitID As Integer
            Public Property AdminUnit As AdminUnit
        End Class

        ''' <summary>
        ''' The employees of the units the user (userNumber, through his user units) may watch: of
        ''' adminUnitNumber alone when it is given, with the units under them when
        ''' includeEmployeeSubordinates; whose employee number holds containsEmployeeNumber when it is
        ''' given; and whose basic details hold each criterion's value in its field (a field the basic
        ''' details do not have throws ArgumentException). Sorting and paging are the monitor's last
        ''' step (OrderBy on the finished rows), so the lookup takes those arguments and leaves the
        ''' employees in store order.
        ''' </summary>
        Public Function GetDistinctEmployeesData(includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?,
                                                 searchCriteria As IEnumerable(Of SearchCriterion), orderBy As IEnumerable(Of OrderByOption), isReversedOrder As Boolean,
                                                 startRowIndex As Integer, pageSize As Integer) As DistinctEmployeesData
            Dim UnitIDs As List(Of Integer) = GetWatchedUnitIDs(includeEmployeeSubordinates, userNumber, adminUnitNumber)
            Dim Employees = DataContext.Set(Of Employee)().Where(Function(E) E.UnitID.HasValue AndAlso UnitIDs.Contains(E.UnitID.Value)).ToList()
            If containsEmployeeNumber.HasValue Then
                Dim Number As String = containsEmployeeNumber.Value.ToString()
                Employees = Employees.Where(Function(E) E.EmployeeNumber.Contains(Number)).ToList()
            End If
            Dim Rows = Employees.Select(Function(E) New EmployeeRow With {.Employee = E, .BasicDetails = ToBasicDetails(E)}).
                                 Where(Function(Row) Matches(Row.BasicDetails, searchCriteria)).ToList()
            Dim Groups = Rows.GroupBy(Function(Row) New With {Key Row.Employee.ClusterCode, Key Row.Employee.PropertyCode, Key Row.Employee.EmployeeNumber}).
                              Select(Function(Group) Group.First()).ToList()
            Return New DistinctEmployeesData With {.Rows = Rows, .Groups = Groups.Where(Function(Row) SheetCards.Contains(Row.BasicDetails.CardNumber))}
        End Function

        ''' <summary>
        ''' The admin units the user may watch (as GetDistinctEmployeesData chooses them), those whose
        ''' unit number holds containsUnitNumber when it is given, and whose fields hold each
        ''' criterion's value (a field an admin unit does not have throws ArgumentException).
        ''' </summary>
        Public Function GetFilteredAdminUnitsData(includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsUnitNumber As Integer?,
                                                  searchCriteria As IEnumerable(Of SearchCriterion), orderBy As IEnumerable(Of OrderByOption), isReversedOrder As Boolean,
                                                  startRowIndex As Integer, pageSize As Integer) As List(Of AdminUnitRow)
            Dim UnitIDs As List(Of Integer) = GetWatchedUnitIDs(includeEmployeeSubordinates, userNumber, adminUnitNumber)
            Dim Units = DataContext.Set(Of AdminUnit)().Where(Function(U) UnitIDs.Contains(U.UnitID)).ToList()
            If containsUnitNumber.HasValue Then
                Dim Number As String = containsUnitNumber.Value.ToString()
                Units = Units.Where(Function(U) U.UnitID.ToString().Contains(Number)).ToList()
            End If
            Return Units.Where(Function(U) Matches(U, searchCriteria)).
                         Select(Function(U) New AdminUnitRow With {.UnitID = U.UnitID, .AdminUnit = U}).ToList()
        End Function

        ''' <summary>Every employee, for the monitor's joins by unit.</summary>
        Public Function GetEmployeesArrayData() As IQueryable(Of Employee)
            Return DataContext.Set(Of Employee)()
        End Function

        ''' <summary>
        ''' The daily sheets of the day todayDate (today when it is the year-9999 value) and of the
        ''' dayCount - 1 days before it, newest first; of the given employees only, when a list is given;
        ''' and, for each name in requiredFields that is not empty, only the sheets whose archived
        ''' transaction has that field set. Sheets read for given employees, whom the monitor joins them
        ''' to by the card number of the archived transaction, are only those that have one: the store's
        ''' join leaves the others out as well.
        ''' </summary>
        Public Function GetTodayTKDailySheetsData(employeeNumbers As IEnumerable(Of String), todayDate As Date, dayCount As Integer, requiredFields As IEnumerable(Of String)) As List(Of TKDailySheet)
            Dim LastDay As Date = If(todayDate = New Date(9999, 1, 1), Date.Now.Date, todayDate.Date)
            Return GetTKDailySheets(employeeNumbers, LastDay.AddDays(1 - dayCount), LastDay, requiredFields).
                   OrderByDescending(Function(S) S.TKDate).ToList()
        End Function

        ''' <summary>
        ''' The daily sheets of the day nextDate and of the dayCount - 1 days after it, earliest first,
        ''' chosen as GetTodayTKDailySheetsData chooses them.
        ''' </summary>
        Public Function GetNextTKDailySheetsData(employeeNumbers As IEnumerable(Of String), nextDate As Date, dayCount As Integer, requiredFields As IEnumerable(Of String)) As List(Of TKDailySheet)
            Return GetTKDailySheets(employeeNumbers, nextDate.Date, nextDate.Date.AddDays(dayCount - 1), requiredFields).
                   OrderBy(Function(S) S.TKDate).ToList()
        End Function

        Public Function GetTKShiftsData() As IQueryable(Of TKShift)
            Return DataContext.Set(Of TKShift)()
        End Function

        ''' <summary>The attendance records that carry a record number (the number a daily sheet names its first arrival by).</summary>
        Public Function GetTKRecordsData() As IQueryable(Of TKRecord)
            Return DataContext.Set(Of TKRecord)().Where(Function(R) R.RecordNumber.HasValue)
        End Function

        Public Function GetTKTransactionsArchiveData() As IQueryable(Of TKTransactionsArchive)
            Return DataContext.Set(Of TKTransactionsArchive)()
        End Function

        Public Function GetMissionDestinationsData() As IQueryable(Of MissionDestination)
            Return DataContext.Set(Of MissionDestination)()
        End Function

        Private Function GetTKDailySheets(employeeNumbers As IEnumerable(Of String), FirstDay As Date, LastDay As Date, requiredFields As IEnumerable(Of String)) As List(Of TKDailySheet)
            Dim Sheets = DataContext.Set(Of TKDailySheet)().Where(Function(S) S.TKDate >= FirstDay AndAlso S.TKDate <= LastDay)
            If employeeNumbers IsNot Nothing Then
                Dim Numbers As List(Of String) = employeeNumbers.ToList()
                Sheets = Sheets.Where(Function(S) Numbers.Contains(S.EmployeeNumber))
            End If
            Dim Fields = If(requiredFields, Enumerable.Empty(Of String)()).Where(Function(F) Not String.IsNullOrEmpty(F)).ToList()
            Dim Result = Sheets.ToList().Where(Function(S) Fields.All(Function(F) S.TKTransactionsArchive IsNot Nothing AndAlso
                                                                               Not String.IsNullOrEmpty(CStr(CallByName(S.TKTransactionsArchive, F, CallType.Get))))).ToList()
            If employeeNumbers IsNot Nothing Then Result = Result.Where(Function(S) S.TKTransactionsArchive IsNot Nothing).ToList()
            SheetCards = New HashSet(Of String)(Result.Where(Function(S) S.TKTransactionsArchive IsNot Nothing AndAlso S.TKTransactionsArchive.CardNumber IsNot Nothing).
                                                       Select(Function(S) S.TKTransactionsArchive.CardNumber))
            Return Result
        End Function

        ''' <summary>
        ''' The units the user's user units name, with every unit under them when includeSubordinates;
        ''' narrowed to adminUnitNumber (and the units under it when includeSubordinates) when it is given.
        ''' </summary>
        Private Function GetWatchedUnitIDs(includeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?) As List(Of Integer)
            Dim Units = DataContext.Set(Of AdminUnit)().ToList()
            Dim UserUnitIDs = DataContext.Set(Of UserUnit)().Where(Function(U) U.UserID = userNumber).Select(Function(U) U.UnitID).Distinct().ToList()
            Dim Reach = If(includeSubordinates, WithSubordinateUnits(UserUnitIDs, Units), UserUnitIDs)
            If Not adminUnitNumber.HasValue Then Return Reach
            Dim Asked = If(includeSubordinates, WithSubordinateUnits({adminUnitNumber.Value}, Units), New List(Of Integer) From {adminUnitNumber.Value})
            Return Asked.Intersect(Reach).ToList()
        End Function

        Private Shared Function WithSubordinateUnits(UnitIDs As IEnumerable(Of Integer), Units As List(Of AdminUnit)) As List(Of Integer)
            Dim Result As New List(Of Integer)(UnitIDs.Distinct())
            Dim Index As Integer = 0
            While Index < Result.Count
                Dim ParentID As Integer = Result(Index)
                For Each Child In Units.Where(Function(U) U.ParentUnitID.HasValue AndAlso U.ParentUnitID.Value = ParentID)
                    If Not Result.Contains(Child.UnitID) Then Result.Add(Child.UnitID)
                Next
                Index += 1
            End While
            Return Result
        End Function

        Private Shared Function ToBasicDetails(E As Employee) As BasicDetails
            Return New BasicDetails With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                                          .EmployeeShortName = E.EmployeeShortName, .EmployeeStandardName = E.EmployeeStandardName, .EmployeeFullName = E.EmployeeFullName,
                                          .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate, .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate,
                                          .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate, .CardNumber = E.CardNumber}
        End Function

        ''' <summary>True when the value of each criterion's field on Item holds the criterion's value (case ignored).</summary>
        Private Shared Function Matches(Item As Object, searchCriteria As IEnumerable(Of SearchCriterion)) As Boolean
            For Each Criterion In If(searchCriteria, Enumerable.Empty(Of SearchCriterion)())
                Dim Field = Item.GetType().GetProperty(Criterion.FieldName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If Field Is Nothing Then Throw New ArgumentException("No search field named " & Criterion.FieldName & ".", "searchCriteria")
                Dim Value As Object = Field.GetValue(Item)
                If Value Is Nothing OrElse Value.ToString().IndexOf(If(Criterion.Value, ""), StringComparison.OrdinalIgnoreCase) < 0 Then Return False
            Next
            Return True
        End Function

    End Class

End Namespace
