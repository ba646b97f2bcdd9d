' Validates and carries out the closure of a payroll month. The validation routine throws on the
' first unmet precondition: the payroll must be calculated, vouchers must be current when a
' back-office system code is set, no non-auto-closing workflow requests may be open, and no
' terminated employee may still head a unit. The posting routines mark pending vacations, tickets,
' overtime, movements and terminations as posted, recalculate vacation balances, archive
' terminated employees and auto-close workflow requests. Each routine takes a Commit flag that
' controls its own save, so a caller can defer saving and batch several steps.
#Region "Imports"

Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Organization.PayrollPeriods
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Core

#End Region

Namespace Bayan.Business.PR

#Region "PR"

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Get"

        ''' <summary>
        ''' ToList materializes the projected rows, so the validation's Count runs on an in-memory
        ''' list.
        ''' </summary>
        Private Function GetUnitHeadTerminatedEmployeesView(ClusterCode As String, PropertyCode As String) As List(Of SummarizedMainDetails)
            Dim View = (From Terminated In GetUnitHeadTerminatedEmployees(ClusterCode, PropertyCode)
                        Select New SummarizedMainDetails(Terminated)
                       ).ToList

            Return View
        End Function
        ''' <summary>
        ''' AsEnumerable pulls every terminated employee into memory before the unit-head filter
        ''' runs. AsQueryable then only wraps that in-memory result, so any later operators also run
        ''' locally rather than in the database.
        ''' </summary>
        Private Function GetUnitHeadTerminatedEmployees(ClusterCode As String, PropertyCode As String) As IQueryable(Of Employee)
            ' Keeps terminated employees who are still the head of an admin unit, so terminated
            ' unit heads block closure.
            Dim TerminatedEmployees = (From Terminated In GetHR.GetTerminatedEmployees(ClusterCode, PropertyCode, False).AsEnumerable
                                       Where Terminated.AdminUnits_UnitHeadNumber.Any()
                                       Select Terminated).AsQueryable
            Return TerminatedEmployees
        End Function

#End Region

#Region "Validation"

        ''' <summary>
        ''' The checks run in a fixed order and stop at the first failure, so that order decides
        ''' which exception the caller sees.
        ''' </summary>
        Private Sub ValidateStartMonthClosure(PayrollMonth As PayrollMonth)
            If Not PayrollMonth.PayrollCalculated Then
                Throw New PayrollMonthNotCalculatedException
            End If

            ' A blank or whitespace back-office system code skips both voucher checks.
            Dim BOSystemCode = PayrollMonth.Property.BOSetup.BOSystemCode

            If Not String.IsNullOrWhiteSpace(BOSystemCode) Then
                ' A LastJVDate of Nothing or of the default Date value counts as unset. The
                ' exception names the LastJVDate property.
                If PayrollMonth.LastJVDate Is Nothing OrElse PayrollMonth.LastJVDate = New Date Then _
                    Throw New RequiredFieldException(GetPropertyName(Of PayrollMonth, Date?)(Function(T) T.LastJVDate))

                If PayrollMonth.LastTrialDate IsNot Nothing AndAlso PayrollMonth.LastJVDate IsNot Nothing Then
                    ' A trial run dated after the last voucher date means the vouchers predate the
                    ' latest figures and must be created again. If either date is missing, this
                    ' check is skipped.
                    If PayrollMonth.LastTrialDate > PayrollMonth.LastJVDate Then _
                    Throw New PayrollMonthMustReCreateVouchersException
                End If
            End If

            ' Any unposted workflow request for this pay month blocks closure, unless its type
            ' auto-closes.
            If GetUnpostedWorkFlowRequests(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth) _
                    .Where(Function(Request) Not If(Request.WFRequestType.AutoClose, False)).Count > 0 Then _
                Throw New PayrollMonthHaveUnpostedWorkFlowRequestsException

            ' A single terminated unit head is enough to block closure.
            If GetUnitHeadTerminatedEmployeesView(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode).Count > 0 Then _
                Throw New UnitHeadTerminatedEmployeesException


        End Sub

#End Region

#Region "Post"

        ''' <summary>
        ''' Vacations are selected by a StartDate on or before EndDate, while the other posting
        ''' routines compare against LastDate. The Commit flag is passed to SaveChanges rather than
        ''' tested here.
        ''' </summary>
        Private Sub PostEmployeeVacations(PayrollMonth As PayrollMonth, Commit As Boolean)
            Dim Vacations = From vacation In GetHR.GetEmployeeVacationsByPropertyCode(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
                            Where vacation.Posted = False _
                                           AndAlso vacation.StartDate <= PayrollMonth.EndDate _
                            Select vacation

            ' ToList takes a snapshot of the query before the entities in it are changed.
            For Each vacation In Vacations.ToList
                vacation.Posted = True
                vacation.PayMonth = PayrollMonth.PayMonth
            Next
            SaveChanges(Commit)
        End Sub
        Private Sub PostEmployeeTickets(PayrollMonth As PayrollMonth, Commit As Boolean)
            ' Without ticket accruals, nothing is posted and nothing is saved, whatever Commit
            ' says.
            If GetST.GetTicketSetup(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode).UseTicketAccruals Then
                Dim Tickets = From Ticket In GetHR.GetEmployeeTicketsByPropertyCode(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
                              Where Ticket.Posted = False _
                                        AndAlso Ticket.TicketDate <= PayrollMonth.LastDate _
                          Select Ticket
                For Each ticket In Tickets.ToList
                    ticket.Posted = True
                    ticket.PayMonth = PayrollMonth.PayMonth
                Next
                If Commit Then _
               SaveChanges()
            End If
        End Sub

        ''' <summary>
        ''' Only Posted is set here. The query already selects overtime by pay month, so no PayMonth
        ''' is stamped.
        ''' </summary>
        Private Sub PostEmployeeOverTime(PayrollMonth As PayrollMonth, Commit As Boolean)
            Dim ListOverTime As IQueryable(Of Overtime) = GetOvertimeByPayrollMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth)

            For Each EmployeeOverTime In ListOverTime.ToList
                EmployeeOverTime.Posted = True
            Next

            If Commit Then _
               SaveChanges()
        End Sub

        Private Sub PostEmployeeMovements(PayrollMonth As PayrollMonth, Commit As Boolean)
            Dim Movements = From movement In GetHR.GetEmployeeMovementsByPropertyCode(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
                            Where movement.Posted = False _
                                           AndAlso movement.MovementDate <= PayrollMonth.LastDate
                            Select movement

            ' The query is enumerated directly, without ToList, while each movement is being
            ' modified.
            For Each mv In Movements
                mv.Posted = True
                mv.PayMonth = PayrollMonth.PayMonth
            Next

            If Commit Then _
                SaveChanges()
        End Sub

        ''' <summary>
        ''' Terminations are selected by MovementDate on or before LastDate, the same cutoff used
        ''' when archiving terminated employees.
        ''' </summary>
        Private Sub PostCareerTramination(PayrollMonth As PayrollMonth, Commit As Boolean)
            Dim Terminations = From termination In GetHR.GetEmployeeTerminationsByPropertyCode(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
                               Where termination.Posted = False _
                                                AndAlso termination.MovementDate <= PayrollMonth.LastDate
                               Select termination

            For Each CareerTermination In Terminations
                CareerTermination.Posted = True
                CareerTermination.PayMonth = PayrollMonth.PayMonth
            Next

            If Commit Then _
                SaveChanges()
        End Sub

        ''' <summary>
        ''' Balances are recalculated per employee through the HR manager, and everything is saved
        ''' once at the end. An empty list changes nothing.
        ''' </summary>
        Private Sub UpdateVacationCurrentBalances(PayrollMonth As PayrollMonth, Employees As List(Of Employee), Commit As Boolean)
            Dim HR = GetHR()

            For Each Employee In Employees
                HR.CalculateEmployeeVacationCurrentBalances(Employee, PayrollMonth, False)
            Next

            If Commit Then _
                SaveChanges()
        End Sub

        Public Sub ArchivedTerminatedEmployees(PayrollMonth As PayrollMonth, Commit As Boolean) Implements IPR.ArchivedTerminatedEmployees
            ' An employee qualifies only when they have at least one termination and every
            ' termination is on or before LastDate. Employees with no termination rows stay
            ' unarchived. (The query runs in the store, where a collection is never Nothing and
            ' cannot be compared with it.)
            Dim TerminatedEmployees = From Employee In GetHR.GetTerminatedEmployees(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, False)
                                      Where Employee.CareerTerminations.Any _
                                                  AndAlso Employee.CareerTerminations _
                                                                  .All(Function(CareerTermination) CareerTermination.MovementDate <= PayrollMonth.LastDate)
                                      Select Employee

            ' Archiving also clears both TK numbers, freeing those values on the archived record.
            For Each Employee In TerminatedEmployees
                Employee.Archived = True
                Employee.TKNumber = Nothing
                Employee.TKNumber2 = Nothing
            Next

            If Commit Then _
                SaveChanges()
        End Sub

        ''' <summary>
        ''' Only requests whose type auto-closes get state "C". The others stay open, and they are
        ''' the same requests that block closure in validation.
        ''' </summary>
        Private Sub ClosedWorkFlowRequests(PayrollMonth As PayrollMonth, Commit As Boolean)
            Dim UnpostedWorkFlowRequests As List(Of WFRequest) = GetUnpostedWorkFlowRequests(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth)

            For Each WorkFlowRequest In UnpostedWorkFlowRequests
                If WorkFlowRequest.WFRequestType.AutoClose Then _
                    WorkFlowRequest.RequestStateCode = "C"
            Next

            If Commit Then _
           SaveChanges()
        End Sub

#End Region


    End Class

#End Region

End Namespace
