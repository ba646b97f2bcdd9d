' Handles employee termination and reads employee travel tickets for the HR business manager. The
' termination helpers check a termination date against the payroll month calendar, list the
' transactions dated after it, then remove or clear them and update the employee and monthly
' payroll flags. The helpers that change data take a commit flag, so a caller can stage several
' changes on the shared DataContext and save them once. The ticket queries build on each other: a
' property-level query is narrowed by employee, then age group, then adjustment flag and date, and
' stays a deferred IQueryable until a caller runs it.
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities
Imports System.Transactions
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity
Imports Raldano.Daltedex.Culture.Base
Imports Raldano.Daltedex.Business.UM
Imports Raldano.Daltedex.Base.Attributes
Imports Raldano.Daltedex.EntityFramework.RaldanoDaltedexEntities
Imports EntityFramework.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Culture.Extensions
Imports Raldano.Daltedex.Headers
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities.Extensions.Views.TK
Imports Raldano.Daltedex.Business.TK.OvertimeApprovalLevelConcretePriorityHandler
Imports Raldano.Daltedex.Entities.Extensions.Views.HR

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements Interfaces.HR.IHR
    ''' <summary>
    ''' Retracts vacation from the day after termination with the "TR" code, then removes later
    ''' transactions. A negated DiffDays(x, termination) above zero means x falls after the
    ''' termination date: termination on day 10 and a vacation ending on day 12 gives -2, negated to
    ''' 2, so that vacation is deleted. A null date makes the If yield 0, so that row is kept.
    ''' Tardies are all records of type "T", whatever their date.
    ''' </summary>
    Private Sub DeleteTransactionsAfterTerminationDate(pmEmployee As Employee, pmTerminationDate As DateTime, pmCommit As Boolean)

        RetractVacations(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber, DateAdd(DateInterval.Day, 1, pmTerminationDate), DateAdd(DateInterval.Day, 1, pmTerminationDate), DateAdd(DateInterval.Day, 1, pmTerminationDate), pmCommit, "TR")

        Dim TransactionsStatus = New List(Of String)
        TransactionsStatus.Add("N")
        TransactionsStatus.Add("A")
        TransactionsStatus.Add("D")
        TransactionsStatus.Add("M")

        Dim Vacations = pmEmployee.EmployeeVacations.Where(Function(V) Math.Max(0, If(DbFunctions.DiffDays(V.EndDate, pmTerminationDate) * -1, 0)) > 0).ToList
        Dim Tardies = pmEmployee.TKRecords.Where(Function(T) T.RecordTypeCode = "T").ToList
        Dim Overtimes = pmEmployee.Overtimes.Where(Function(O) Math.Max(0, If(DbFunctions.DiffDays(TruncateTime(O.OvertimeFromDate), pmTerminationDate) * -1, 0)) > 0).ToList
        Dim Tickets = pmEmployee.EmployeeTickets.Where(Function(T) DbFunctions.DiffDays(T.TicketDate, pmTerminationDate) * -1 > 0).ToList
        Dim Movements = pmEmployee.EmployeeMovements.Where(Function(M) Math.Max(0, If(DbFunctions.DiffDays(M.MovementDate, pmTerminationDate) * -1, 0)) > 0).ToList
        ' A daily sheet whose payroll month starts on or after the truncated termination date is
        ' deleted outright. A sheet in an earlier month keeps its row, but its hours are cleared.
        Dim TKDailySheets = pmEmployee.TKDailySheets.Where(Function(T) T.TKMonth.FirstDate >= DbFunctions.TruncateTime(pmTerminationDate)).ToList
        Dim ClosedTKDailySheets = pmEmployee.TKDailySheets.Where(Function(T) T.TKMonth.FirstDate < DbFunctions.TruncateTime(pmTerminationDate)).ToList

        ' Each delete passes False, so nothing is saved until the single SaveChanges at the end.
        Vacations.ForEach(Sub(V) DeleteVacation(V.VacationTicketKey, False))
        Tardies.ForEach(Sub(T) DeleteTKRecord(T.TKRecordKey, False))
        Overtimes.ForEach(Sub(T) DeleteOvertime(T.OvertimeKey, False))
        Tickets.ForEach(Sub(T) DeleteEmployeeTicket(T.TicketKey, False))

        For Each s In ClosedTKDailySheets
            s.TKHours = Nothing
            s.ApprovedHours = Nothing
        Next

        For Each s In TKDailySheets
            ' The sheets are marked Deleted through the context entry instead of being removed
            ' from the navigation collection, so the delete runs when changes are saved.
            DataContext.Entry(s).State = EntityState.Deleted
        Next

        If pmCommit Then DataContext.SaveChanges()
    End Sub

    ''' <summary>
    ''' Only assigns the state code and termination date. Passing Nothing for TerminationDate clears
    ''' the date. The change is saved only when Commit is True.
    ''' </summary>
    Private Sub ChangeEmployeeState(ByRef Employee As Employee, NewEmployeeState As String, TerminationDate As Date?, Commit As Boolean)

        Employee.EmployeeStateCode = NewEmployeeState
        Employee.TerminationDate = TerminationDate

        If Commit Then DataContext.SaveChanges()
    End Sub

    ''' <summary>
    ''' Always resets Calculated, so the payroll must be calculated again. When the payroll is
    ''' marked terminated, its calculation is cancelled without saving, so the optional SaveChanges
    ''' covers both changes at once.
    ''' </summary>
    Private Sub UpdateMonthlyPayroll(ByRef pmMonthlyPayroll As MonthlyPayroll, pmTerminated As Boolean, pmCommit As Boolean)

        pmMonthlyPayroll.Terminated = pmTerminated
        pmMonthlyPayroll.Calculated = False

        If pmTerminated Then CancelMonthlyPayrollCalculation(pmMonthlyPayroll, False)
        If pmCommit Then DataContext.SaveChanges()
    End Sub

    ''' <summary>
    ''' Months are compared by their first date. Suppose the last closed month starts on M1 and the
    ''' current month on M2. A date before M1 always throws. A date from M1 up to M2 throws unless
    ''' the flag allows it. A date on or after M2 passes. With no closed month, any date before M2
    ''' throws. CurrentMonth must be set whenever that comparison is reached.
    ''' </summary>
    Private Sub ValidateEmployeeTerminationDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TerminationDate As Date, LastClosedMonth As PayrollMonth, CurrentMonth As PayrollMonth, AllowTeminationOnClosedMonth As Boolean)

        If Not LastClosedMonth Is Nothing Then
            If TerminationDate < LastClosedMonth.FirstDate Then
                Throw New EmployeeTerminationDateInClosedMonthException()
            ElseIf TerminationDate < CurrentMonth.FirstDate Then
                If Not AllowTeminationOnClosedMonth Then Throw New EmployeeTerminationDateInClosedMonthException()
            End If
        Else
            If TerminationDate < CurrentMonth.FirstDate Then Throw New EmployeeTerminationDateInClosedMonthException()
        End If
    End Sub

    ''' <summary>
    ''' Builds a list of category keys for every kind of transaction found after the termination
    ''' date. It translates each key through SystemLexicon, joins them with commas and throws once
    ''' with the whole list. It returns normally only when nothing is found.
    ''' </summary>
    Private Sub CheckTransactionsAfterTerminationDate(Employee As Employee, TerminationDate As Date)
        Dim EmployeeTransaction As String = ""
        Dim TransactionsList As New List(Of String)

        Dim AllowTerminationOnClosedMonth = GetST.GetHRSetup(Employee.ClusterCode, Employee.PropertyCode).AllowTerminationOnClosedMonth
        Dim CurrentMonth As PayrollMonth = GetST.GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)

        Dim TransactionsStatus = New List(Of String)
        TransactionsStatus.Add("N")
        TransactionsStatus.Add("A")
        TransactionsStatus.Add("D")
        TransactionsStatus.Add("M")
        If Employee.EmployeeVacations.Where(Function(V) Math.Max(0, If(DiffDays(V.EndDate, TerminationDate) * -1, 0)) > 0).Count > 0 Then TransactionsList.Add("Vacation")
        ' Flags daily sheets that have unposted vacation, are not tied to a movement, and fall in
        ' the current month or later, or in a month starting on or after termination.
        If Employee.TKDailySheets.Where(Function(T) (T.MovementTKID Is Nothing) AndAlso (T.TKMonth.FirstDate >= CurrentMonth.FirstDate OrElse T.TKMonth.FirstDate >= TruncateTime(TerminationDate)) AndAlso T.HasUnpostedVacation).Count > 0 Then
            If Not TransactionsList.Contains("UnpostedVacationInDailySheet") Then TransactionsList.Add("UnpostedVacationInDailySheet")
        End If
        If Employee.TKRecords.Where(Function(T) Math.Max(0, If(DiffDays(TruncateTime(T.RecordDate), TerminationDate) * -1, 0)) > 0).Count > 0 Then TransactionsList.Add("Attendance")
        If Employee.EmployeeTickets.Where(Function(T) DiffDays(T.TicketDate, TerminationDate) * -1 > 0).Count > 0 Then TransactionsList.Add("Ticket")
        ' A daily sheet month starting on or after termination also counts as attendance. The
        ' Contains check keeps "Attendance" from being listed twice.
        If Employee.TKDailySheets.Where(Function(T) T.TKMonth.FirstDate >= TruncateTime(TerminationDate)).Count > 0 Then
            If Not TransactionsList.Contains("Attendance") Then TransactionsList.Add("Attendance")
        End If
        ' Overtime is dated by its linked TK record. When OvertimeTKID is Nothing the date passed
        ' is Nothing, so DiffDays gives null, the If yields 0 and that overtime is not counted.
        If Employee.Overtimes.Where(Function(O) (Math.Max(0, If(DiffDays(If(Not O.OvertimeTKID Is Nothing, TruncateTime(O.TK.TKDate), Nothing), TerminationDate) * -1, 0)) > 0)
        ).Count > 0 Then TransactionsList.Add("Overtime")
        If Employee.EmployeeMovements.Where(Function(M) (Math.Max(0, If(DiffDays(TruncateTime(M.MovementDate), TerminationDate) * -1, 0)) > 0)).Count > 0 Then TransactionsList.Add("Movement")

        If Employee.EmployeeAllowances.Where(Function(A) (Math.Max(0, If(DiffDays(TruncateTime(A.EndDate), TerminationDate) * -1, 0)) > 0)).Count > 0 Then TransactionsList.Add("Allowance")

        Dim i As Integer
        For i = 0 To TransactionsList.Count - 1
            ' Each translated name is followed by a comma. For two categories this gives "A,B,",
            ' and the trailing comma is stripped below to give "A,B".
            EmployeeTransaction = EmployeeTransaction & (New AnonymousTypes.SystemLexicon(TransactionsList.Item(i))).LexiconValue & ","
        Next

        If (EmployeeTransaction <> "") Then
            EmployeeTransaction = EmployeeTransaction.Substring(0, EmployeeTransaction.Length - 1)
            Throw New EmployeeHasTransactionsAfterTerminationDateException(EmployeeTransaction)
        End If
    End Sub

    ''' <summary>
    ''' This is the root query that the other ticket lookups chain from. It filters on cluster and
    ''' property and is not run until a caller enumerates it.
    ''' </summary>
    Public Function GetEmployeeTicketsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeTicket)
        Dim EmployeeTicketPersistence As New EmployeeTicketPrst(DataContext)
        Dim EmployeeTickets = EmployeeTicketPersistence.GetAll
        Return EmployeeTickets.Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
    End Function

    Public Function GetEmployeeTickets(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeTicket)
        Dim EmployeeTickets = GetEmployeeTicketsByPropertyCode(ClusterCode, PropertyCode)
        Return EmployeeTickets.Where(Function(T) T.EmployeeNumber = EmployeeNumber)
    End Function

    Public Function GetEmployeeTicketsByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String) As IQueryable(Of EmployeeTicket)
        Dim EmployeeTickets = GetEmployeeTickets(ClusterCode, PropertyCode, EmployeeNumber)
        Return EmployeeTickets.Where(Function(T) T.AgeGroupCode = AgeGroupCode)
    End Function

    Public Function GetEmployeeTicket(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AdjustmentFlag As String, AgeGroupCode As String, TicketDate As Date) As EmployeeTicket
        Dim EmployeeTickets = GetEmployeeTicketsByAgeGroupCode(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode)
        ' Returns Nothing when no ticket matches. It throws if more than one ticket shares the
        ' same adjustment flag, age group and date.
        Return EmployeeTickets.Where(Function(T) T.AdjustmentFlag = AdjustmentFlag AndAlso T.TicketDate = TicketDate).SingleOrDefault
    End Function

    Public Function GetEmployeeTicketYears(ClusterCode As String, PropertyCode As String) As List(Of Integer)
        Dim EmployeeTickets = GetEmployeeTicketsByPropertyCode(ClusterCode, PropertyCode)
        ' Projects each ticket to its year, removes duplicates and sorts the years in ascending
        ' order before running the query.
        Return EmployeeTickets.Select(Function(T) T.TicketDate.Year).Distinct.OrderBy(Function(x) x).ToList
    End Function

    ''' <summary>
    ''' Narrows the tickets to one employee, then hands the query and the optional year to the
    ''' overload that builds the view.
    ''' </summary>
    Public Function GetEmployeeTicketsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TicketYear As Integer?) As List(Of Transactions.Ticket)
        Dim EmployeeTickets = GetEmployeeTickets(ClusterCode, PropertyCode, EmployeeNumber)
        Dim TicketsView = GetEmployeeTicketsView(EmployeeTickets, TicketYear)
        Return TicketsView
    End Function

    ''' <summary>
    ''' Works like the employee view, but also limits the tickets to one age group.
    ''' </summary>
    Public Function GetEmployeeTicketsViewByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketYear As Integer?) As List(Of Transactions.Ticket)
        Dim EmployeeTickets = GetEmployeeTicketsByAgeGroupCode(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode)
        Dim TicketsView = GetEmployeeTicketsView(EmployeeTickets, TicketYear)
        Return TicketsView
    End Function

    ''' <summary>
    ''' Loads the employee record to supply its ticket class and sector codes. The cost itself comes
    ''' from the overload that takes those codes.
    ''' </summary>
    Public Function GetEmployeeTicketCost(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketCount As Decimal) As Decimal?
        Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim TicketCost = GetEmployeeTicketCost(ClusterCode, PropertyCode, EmployeeNumber, Employee.TicketClassCode, Employee.TicketSectorCode, AgeGroupCode, TicketCount)
        Return TicketCost
    End Function
End Class
End Namespace
