' Bayan PR helpers for the monthly auto credit, ticket accrual, ticket allowance and vacation entitlements,
' which the other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Bayan.Interfaces.PR
Imports System.Linq.Expressions

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Passes Commit straight to the HR service, which shares this DataContext, so a False here
        ''' leaves the credit pending until the caller saves.
        ''' </summary>
        Private Sub CalculateEmployeeMonthlyAutoCreditByPayMonth(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try
                GetHR.CalculateEmployeeMonthlyAutoCreditByPayMonth(Employee, PayrollMonth, Commit)
            Catch ex As Exception
                ' Any failure becomes a PayrollCalculationException titled by the lexicon entry
                ' for this method. The message comes from the inner exception when there is one,
                ' because the outer message is often only a generic wrapper.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeMonthlyAutoCreditByPayMonth").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub
        Private Sub CalculateEmployeeMonthlyTicketAccrual(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try
                ' Age group codes come from the employee's cluster and property. The insert at the
                ' end needs them, and they are read before any early exit.
                Dim AgeGroups = GetST.GetAgeGroups(Employee.ClusterCode, Employee.PropertyCode).Select(Function(X) X.AgeGroupCode).ToList
                ' The old accrual is deleted before the suspension and entitlement checks.
                ' Rerunning the month for a suspended or non-entitled employee still removes its
                ' earlier auto-credit rows.
                DeleteEmployeeMonthlyTicketAccrualByPayrollMonth(Employee, PayrollMonth, False)
                ' SuspnededEmployee is shared state on this instance and is not a parameter, so
                ' the caller must set it before this call.
                If SuspnededEmployee Then Exit Sub
                'Return in case of not not eligible for Ticket.
                If Not Employee.TicketEntitlement Then Exit Sub
                'Check if ticket sector not set assign zero and create message log
                If Employee.TicketSectorCode Is Nothing Then
                    ' A missing sector only writes a message log entry and does not stop the run.
                    ' The insert below still runs, and InsertMessagesLog is given False so it
                    ' joins the same save.
                    InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "T", String.Format(New AnonymousTypes.SystemLexicon("MissingTicketSector").LexiconValue, Employee.EmployeeNumber), False)
                End If
                'Check if ticket Class not set assign zero and create message log
                If Employee.TicketClassCode Is Nothing Then
                    InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "T", String.Format(New AnonymousTypes.SystemLexicon("MissingTicketClass").LexiconValue, Employee.EmployeeNumber), False)
                End If
                'Add Employee Monthly Ticket Accrual to the employeeTickets table
                InsertEmployeeMonthlyTicketAccrual(Employee, PayrollMonth, AgeGroups, False)
                ' The delete, the log entries and the inserts are all made with Commit False. This
                ' one call writes them all together when Commit is True.
                SaveChanges(Commit)
            Catch ex As Exception
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeMonthlyTicketAccrual").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub
        ''' <summary>
        ''' Calculates the Ticket Allowance for the settlement or the leave payroll
        ''' </summary>
        ''' <param name="Employee"></param>
        ''' <param name="PayrollMonth"></param>
        ''' <param name="TicketAllowance"></param>
        ''' <param name="Commit"></param>
        ''' <remarks></remarks>
        Private Sub CalculateEmployeeTicketAllowance(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal TicketAllowance As Entities.Allowance, ByVal Commit As Boolean)
            ' A suspended employee gets no ticket allowance for the month.
            Try
                If SuspnededEmployee Then Exit Sub
                ' Matches credit tickets dated from FirstDate to LastDate, both inclusive.
                ' Accruals inserted below with TicketDate = LastDate of the same PayrollMonth fall
                ' inside this window.
                Dim EmployeeTickets = Employee.EmployeeTickets.Where(Function(EmployeeTicket) PayrollMonth.FirstDate <= EmployeeTicket.TicketDate AndAlso EmployeeTicket.TicketDate <= PayrollMonth.LastDate AndAlso EmployeeTicket.Credit = True)
                ' Makes one allowance update per ticket, passing that ticket's TicketCost. Two
                ' credit tickets in the month therefore mean two calls for
                ' TicketAllowance.AllowanceCode.
                For Each EmployeeTicket As EmployeeTicket In EmployeeTickets
                    'Update Payroll Monthly Allowance
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, TicketAllowance.AllowanceCode, Nothing, EmployeeTicket.TicketCost, 0, MonthlyPayroll.MonthPayrollDays, False)
                Next
                ' Saves only when Commit is True, so a payroll run can batch this with its other
                ' steps.
                SaveChanges(Commit)
            Catch ex As Exception
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeTicketAllowance").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub
        Private Sub CalculateEmployeeVacationEntitlements(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try
                ' Delegates to the HR service and passes Commit through. The work shares this
                ' DataContext, and only the error wrapping below is added.
                GetHR.CalculateEmployeeVacationEntitlements(Employee, PayrollMonth, Commit)
            Catch ex As Exception
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeVacationEntitlements").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Also callable on its own, with Commit True, to clear one month's auto-credits.
        ''' </summary>
        Private Sub DeleteEmployeeMonthlyTicketAccrualByPayrollMonth(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Dim AgeGroups = GetST.GetAgeGroups(Employee.ClusterCode, Employee.PropertyCode).Select(Function(X) X.AgeGroupCode).ToList
            ' Selects credit tickets in the property's age groups whose TicketDate has the same
            ' year and month as PayrollMonth.ContractEndDate, whatever the day. A ContractEndDate
            ' in month 3 matches tickets dated any day of month 3 of that year.
            Dim EmployeeMonthlyTicketAccruals As IEnumerable(Of EmployeeTicket) = Employee.EmployeeTickets.Where(Function(EmployeeTicket) AgeGroups.Contains(EmployeeTicket.AgeGroupCode) _
                                                                                                                  And
                                                                                                                  PayrollMonth.ContractEndDate.Year = EmployeeTicket.TicketDate.Year _
                                                                                                                  AndAlso
                                                                                                                  PayrollMonth.ContractEndDate.Month = EmployeeTicket.TicketDate.Month _
                                                                                                                   AndAlso
                                                                                                                   EmployeeTicket.Credit = True)
            ' ToList takes a snapshot first. Removing items from EmployeeTickets while the lazy
            ' Where still enumerates it would throw a collection-modified exception.
            For Each EmployeeMonthlyTicketAccrual As EmployeeTicket In EmployeeMonthlyTicketAccruals.ToList
                'Remove EmployeeTicket from Employee.EmployeeTickets collection
                Employee.EmployeeTickets.Remove(EmployeeMonthlyTicketAccrual)
            Next
            ' With Commit False the removals stay pending in the DataContext, and
            ' CalculateEmployeeMonthlyTicketAccrual saves them along with the new rows.
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Tries to add one credit ticket per age group, dated on the month's LastDate.
        ''' </summary>
        Private Sub InsertEmployeeMonthlyTicketAccrual(ByVal Employee As Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal AgeGroups As List(Of String), ByVal Commit As Boolean)
            For Each AgeGroup As String In AgeGroups
                ' Accrual is read as of LastDate. A count of zero means no ticket and no message
                ' for that age group.
                Dim TicketAccrualCount As Decimal = GetHR().GetEmployeeTicketAccrualByDate(Employee, AgeGroup, PayrollMonth.LastDate)
                Dim ticket As New EmployeeTicket
                If TicketAccrualCount <> 0 Then
                    ' A cost is looked up only for a non-zero count, and the count is passed in so
                    ' the cost covers that count.
                    Dim TicketCost = GetHR().GetEmployeeTicketCost(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, AgeGroup, TicketAccrualCount)
                    ' A missing cost skips this age group's ticket but does not stop the other age
                    ' groups.
                    If TicketCost.HasValue Then
                        ' The cost is rounded to the currency's decimals with midpoint away from
                        ' zero, so 12.5 at 0 decimals gives 13, not banker's 12. Credit True and
                        ' AddedBySystem True mark these rows as system auto-credits.
                        ticket = New EmployeeTicket With
                        {
                         .ClusterCode = Employee.ClusterCode,
                         .PropertyCode = Employee.PropertyCode,
                         .EmployeeNumber = Employee.EmployeeNumber,
                         .AgeGroupCode = AgeGroup,
                         .AdjustmentFlag = "C",
                         .TicketDate = PayrollMonth.LastDate,
                         .TicketCount = TicketAccrualCount,
                         .TicketCost = Math.Round(TicketCost.Value, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero),
                         .Credit = True,
                         .TicketDescription = New AnonymousTypes.SystemLexicon("MonthlyAutoCredit").LexiconValue,
                         .PayMonth = PayrollMonth.PayMonth,
                         .Posted = False,
                         .AddedBySystem = True
                        }
                        ' The insert is given False for its commit flag, so nothing is written
                        ' until SaveChanges below or the caller's save.
                        GetHR().InsertEmployeeTicket(ticket, Nothing, False, False)
                    Else
                        ' Logged once per age group without a cost, so one employee can get
                        ' several MissingTicketCost entries in a run.
                        InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "T", New AnonymousTypes.SystemLexicon("MissingTicketCost").LexiconValue, False)
                    End If
                End If
            Next
            ' Writes the inserted tickets and log entries only when Commit is True.
            SaveChanges(Commit)
        End Sub

    End Class

End Namespace
