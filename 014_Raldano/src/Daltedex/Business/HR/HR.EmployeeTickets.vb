Imports Raldano.Core.MainHelper
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.HR

Partial Public Class HR
    Inherits BusinessManagerBase
    Implements Interfaces.HR.IHR

#Region " Entity Methods "

#Region " Tickets "

#Region " Public Methods "

    Public Sub InsertEmployeeTicket(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AgeGroupCode As String, ByVal TicketDate As Date, ByVal Adjustment As Boolean, ByVal Credit As Boolean, ByVal TicketCount As Decimal, ByVal TicketCost As Decimal, ByVal Description As String, ByVal UserID As Integer, ByVal Commit As Boolean) Implements Interfaces.HR.IHR.InsertEmployeeTicket

        Dim Ticket As New EmployeeTicket
        Ticket.ClusterCode = ClusterCode
        Ticket.PropertyCode = PropertyCode
        Ticket.EmployeeNumber = EmployeeNumber
        Ticket.AgeGroupCode = AgeGroupCode
        Ticket.TicketDate = TicketDate
        ' The flag is part of the ticket's identity. "C" is used elsewhere for monthly auto
        ' credits.
        Ticket.AdjustmentFlag = IIf(Adjustment = True, "A", "N")
        Ticket.Credit = Credit
        Ticket.TicketCount = TicketCount
        Ticket.TicketCost = TicketCost
        Ticket.AddedBySystem = False
        Ticket.TicketDescription = Description

        ' User-entered tickets are always validated.
        InsertEmployeeTicket(Ticket, UserID, True, Commit)

    End Sub

    Public Sub UpdateEmployeeTicket(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AgeGroupCode As String, ByVal TicketDate As Date, ByVal Adjustment As Boolean, ByVal Credit As Boolean, ByVal TicketCount As Decimal, ByVal TicketCost As Decimal, ByVal Description As String, ByVal OriginalTicketDate As Date, ByVal OriginalAdjustmentFlag As String, ByVal UserID As Integer, ByVal Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeTicket

        Dim AdjustmentFlag = IIf(Adjustment = True, "A", "N")
        ' The stored row is looked up by its original flag and date, not the new ones.
        Dim Ticket = GetEmployeeTicket(ClusterCode, PropertyCode, EmployeeNumber, OriginalAdjustmentFlag, AgeGroupCode, OriginalTicketDate)

        ' The flag and the date are part of how a ticket is found. If either changes, the row is
        ' deleted and inserted again rather than edited in place.
        If OriginalAdjustmentFlag = AdjustmentFlag AndAlso OriginalTicketDate = TicketDate Then
            ' A system-added, posted or closed-month ticket cannot be edited in place either.
            ValidateDeleteEmployeeTicket(Ticket, UserID)
            Ticket.Credit = Credit
            Ticket.TicketCount = TicketCount
            Ticket.TicketCost = TicketCost
            Ticket.TicketDescription = Description

            UpdateEmployeeTicket(Ticket, UserID, Commit)
        Else
            ' The delete checks run on the stored ticket, so a system-added, posted or
            ' closed-month ticket cannot be moved this way.
            DeleteEmployeeTicket(Ticket, UserID, False)
            ' The new row goes through the full insert validation, including the duplicate,
            ' closed-month and employment-date checks, and is marked as not added by the system.
            InsertEmployeeTicket(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode, TicketDate, Adjustment, Credit, TicketCount, TicketCost, Description, UserID, False)
            ' Both steps are left pending and saved together, so the delete is not kept without
            ' the insert.
            If Commit Then DataContext.SaveChanges()
        End If

    End Sub

    Public Sub DeleteEmployeeTicket(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AgeGroupCode As String, ByVal TicketDate As Date, ByVal AdjustmentFlag As String, ByVal UserID As Integer) Implements Interfaces.HR.IHR.DeleteEmployeeTicket

        Dim Ticket = GetEmployeeTicket(ClusterCode, PropertyCode, EmployeeNumber, AdjustmentFlag, AgeGroupCode, TicketDate)
        DeleteEmployeeTicket(Ticket, UserID, True)

    End Sub

#End Region

#Region " Internal Methods "

    ''' Summary : Insert a New EmployeeTicket.
    ''' Parameters : TicketObject that will be inserted and validation flag 
    ''' Returns : void
    Public Sub InsertEmployeeTicket(ByVal EmployeeTicket As EmployeeTicket, ByVal UserID As Integer?, ByVal ApplyValidation As Boolean, ByVal Commit As Boolean)

        ' When ApplyValidation is False, every check is skipped, including the duplicate check.
        If ApplyValidation Then
            ValidateInsertEmployeeTicket(EmployeeTicket, UserID)
        End If

        Dim P As New Persistence.DBContext.EmployeeTicketPrst(DataContext)
        ' With Commit False, the change stays pending in DataContext until a later SaveChanges.
        P.Insert(EmployeeTicket, Commit)

    End Sub

    ''' Summary : Update an Existing EmployeeTicket.
    ''' Parameters : TicketObject that will be updated
    ''' Returns : void
    Private Sub UpdateEmployeeTicket(ByVal EmployeeTicket As EmployeeTicket, ByVal UserID As Integer, ByVal Commit As Boolean)

        'Validate Update Ticket 
        ValidateUpdateEmployeeTicket(EmployeeTicket, UserID)

        Dim P As New Persistence.DBContext.EmployeeTicketPrst(DataContext)
        P.Update(EmployeeTicket, Commit)

    End Sub

    ''' Summary : Delete an Existing EmployeeTicket.
    ''' Parameters : TicketObject that will be deleted
    ''' Returns : void
    Private Sub DeleteEmployeeTicket(ByRef EmployeeTicket As EmployeeTicket, ByVal UserID As Integer, ByVal Commit As Boolean)

        'Validate Delete Ticket 
        ValidateDeleteEmployeeTicket(EmployeeTicket, UserID)

        Dim P As New Persistence.DBContext.EmployeeTicketPrst(DataContext)
        P.Delete(EmployeeTicket, Commit)

    End Sub

#End Region

#Region " Validations "

    ''' Summary : Validate Insert EmployeeTicket 
    ''' Parameters : Ticket Object that will be inserted
    ''' Returns : void
    Private Sub ValidateInsertEmployeeTicket(ByVal EmployeeTicket As EmployeeTicket, ByVal UserID As Integer)

        Dim CurrentPayrollMonth = GetCurrentPayrollMonth(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode)

        'Check Ticket Duplication
        If GetEmployeeTicketsByAgeGroupCode(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, EmployeeTicket.EmployeeNumber, EmployeeTicket.AgeGroupCode).Where(Function(x) x.AdjustmentFlag = EmployeeTicket.AdjustmentFlag AndAlso x.TicketDate = EmployeeTicket.TicketDate).Count > 0 Then
            Throw New DuplicateKeyException(GetPropertyName(Of EmployeeTicket, Date)(Function(T) T.TicketDate))
        End If

        ' A Date cannot be null, so Nothing here means the type's default value.
        If EmployeeTicket.TicketDate = Nothing Then
            Throw New RequiredFieldException(GetPropertyName(Of EmployeeTicket, Date)(Function(T) T.TicketDate))
        End If

        ' System-added tickets skip the closed-month and employment-date checks.
        If Not EmployeeTicket.AddedBySystem Then

            'Date before Current Payroll Month
            If EmployeeTicket.TicketDate < CurrentPayrollMonth.FirstDate Then
                Throw New TicketDateInClosedMonthException()
            End If

            Dim Employee = GetEmployee(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, EmployeeTicket.EmployeeNumber)

            'Date before Employee StartDate
            If EmployeeTicket.TicketDate < Employee.StartDate Then
                Throw New TicketDateLessThanEmployeeStartDateException()
            End If

            'Date after Employee TerminationDate
            If Employee.EmployeeStateCode = "T" AndAlso Employee.TerminationDate.HasValue AndAlso EmployeeTicket.TicketDate > Employee.TerminationDate Then
                Throw New TicketDateGreaterThanEmployeeTerminationDateException()
            End If

        End If

        'Validate Employee Ticket
        ValidateEmployeeTicket(EmployeeTicket, UserID)

    End Sub

    ''' Summary : Validate Update EmployeeTicket 
    ''' Parameters : Ticket Object that will be updated
    ''' Returns : void
    Private Sub ValidateUpdateEmployeeTicket(ByVal EmployeeTicket As EmployeeTicket, ByVal UserID As Integer)

        'Validate Employee Ticket
        ValidateEmployeeTicket(EmployeeTicket, UserID)

    End Sub

    ''' Summary : Validate Employee Ticket on Insert and Update
    ''' Parameters : Ticket Object
    ''' Returns : void
    Private Sub ValidateEmployeeTicket(ByVal EmployeeTicket As EmployeeTicket, ByVal UserID As Integer)

        Dim CurrentPayrollMonth = GetCurrentPayrollMonth(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode)
        Dim Property_ = GetST().GetProperty(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode)
        Dim UF = GetST().GetUserFlags(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, UserID)

        'Validate Human Resources Block
        If Property_.HRBlocked And (Not UF.CanBlockHumanResources) Then
            Throw New HumanResourcesIsBlockedException()
        End If

        'Validate Employee is Not Blocked
        If IsEmployeeBlocked(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, EmployeeTicket.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
            Throw New EmployeeIsBlockedException()
        End If

        'Validate TicketCount is not zero
        If EmployeeTicket.TicketCount = 0 Then
            Throw New InvalidValueException(GetPropertyName(Of EmployeeTicket, Decimal)(Function(T) T.TicketCount))
        End If

        ' The sign of both the count and the cost must match Credit: zero or more for credits,
        ' zero or less for debits.
        If EmployeeTicket.Credit Then
            'TicketCount & TicketCost are positive
            If EmployeeTicket.TicketCount < 0 Then
                Throw New CreditTicketMustHavePostiveTicketCountException()
            End If
            If EmployeeTicket.TicketCost < 0 Then
                Throw New CreditTicketMustHavePostiveTicketCostException()
            End If
        Else
            'TicketCount & TicketCost are negative
            If EmployeeTicket.TicketCount > 0 Then
                Throw New DebitTicketMustHaveNegativeTicketCountException()
            End If
            If EmployeeTicket.TicketCost > 0 Then
                Throw New DebitTicketMustHaveNegativeTicketCostException()
            End If
        End If

        ' Only manual ("A") and normal ("N") tickets are checked against the balance. Auto credits
        ' ("C") skip this check.
        Select Case EmployeeTicket.AdjustmentFlag
            Case "A", "N"
                If GetST().GetTicketSetup(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode).CheckAgainstTicketBalance Then

                    'Validate the Employee has enough Balance for Debit Adjustments and Leaves
                    If Not EmployeeTicket.Credit Then
                        ' A stored ticket with the same key is the one being edited, so its count is taken
                        ' out of the balance before comparing.
                        Dim StoredCount = GetEmployeeTicketsByAgeGroupCode(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, EmployeeTicket.EmployeeNumber, EmployeeTicket.AgeGroupCode).Where(Function(x) x.AdjustmentFlag = EmployeeTicket.AdjustmentFlag AndAlso x.TicketDate = EmployeeTicket.TicketDate).ToList().Sum(Function(x) x.TicketCount)
                        If Math.Abs(EmployeeTicket.TicketCount) > GetEmployeeTicketBalance(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, EmployeeTicket.EmployeeNumber, EmployeeTicket.AgeGroupCode) - StoredCount Then
                            Throw New TicketCurrentBalanceExceededException()
                        End If
                    End If
                End If

        End Select

    End Sub

    ''' Summary : Validate Employee Ticket on Delete
    ''' Parameters : Ticket Object
    ''' Returns : void
    Private Sub ValidateDeleteEmployeeTicket(ByVal EmployeeTicket As EmployeeTicket, ByVal UserID As Integer)

        Dim CurrentPayrollMonth = GetCurrentPayrollMonth(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode)
        Dim UF = GetST().GetUserFlags(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, UserID)
        Dim Property_ = GetST().GetProperty(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode)

        'Validate Human Resources Block
        If Property_.HRBlocked And (Not UF.CanBlockHumanResources) Then
            Throw New HumanResourcesIsBlockedException()
        End If

        'Validate Employee is Not Blocked
        If IsEmployeeBlocked(EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, EmployeeTicket.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
            Throw New EmployeeIsBlockedException()
        End If

        'Cannot Delete AddedBySystem Tickets
        If EmployeeTicket.AddedBySystem Then
            Throw New DeleteTicketAddedBySystemException()
        End If

        'Cannot Delete Posted tickets
        If EmployeeTicket.Posted Then
            Throw New DeleteTicketPostedException()
        End If

        'Cannot Delete Tickets in Closed Months
        If EmployeeTicket.TicketDate < CurrentPayrollMonth.FirstDate Then
            Throw New TicketDateInClosedMonthException()
        End If

    End Sub

    ''' Summary : Check whether Employee has enough Balance for the specified TicketCount or not
    ''' Parameters : Ticket Object, and Ticket Count
    ''' Returns : Boolean
    Private Function EmployeeHasEnoughBalance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AgeGroupCode As String, ByVal TicketCount As Decimal) As Boolean

        If GetST().GetTicketSetup(ClusterCode, PropertyCode).CheckAgainstTicketBalance Then
            Dim TicketBalance = GetEmployeeTicketBalance(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode)
            ' Debit counts are stored as negative numbers, so the size is compared. For example,
            ' -2 against a balance of 1.5 fails.
            TicketCount = Math.Abs(TicketCount)
            If TicketCount > TicketBalance Then Return False
        End If

        Return True

    End Function

    ''' Summary : Get all DailyCreditAuto tickets for the Employee in the specified PayMonth
    ''' Parameters : Cluster and Property Code, Employee Number, PayMonth
    ''' Returns : IQueryable of EmployeeTicket
    Private Function GetMonthlyAutoCreditEmployeeTickets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As IQueryable(Of EmployeeTicket)

        ' Auto credits are the tickets with flag "C" for the given pay month.
        Return GetEmployeeTickets(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(T) T.PayMonth = PayMonth AndAlso T.AdjustmentFlag = "C")

    End Function

#End Region

#End Region

#Region " Helper Methods "

    ''' Summary : Get Employee Ticket Cost 
    ''' Parameters : TickeCount, Ticket Clutter, Sector and Class Codes
    ''' Returns : TicketCost
    Private Function GetEmployeeTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TicketClassCode As String, ByVal TicketSectorCode As String, ByVal AgeGroupCode As String, ByVal TicketCount As Decimal) As Decimal?

        Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim Property_ = GetST().GetProperty(ClusterCode, PropertyCode)
        Dim PayMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode).PayMonth
        Dim Currency = Employee.Currency
        Dim TicketCost = GetST().GetTicketCost(ClusterCode, PropertyCode, TicketSectorCode, TicketClassCode, AgeGroupCode)
        ' With no type given, Cost is an Object, so the arithmetic below is late-bound.
        Dim Cost
        If TicketCost IsNot Nothing Then
            Cost = TicketCost.Cost
        Else
            ' Nothing means no cost is set up for this sector, class and age group.
            Return Nothing
        End If

        Dim MasterExchangeRate = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, Employee.CurrencyCode)
        Dim PropExchangeRate = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, Property_.PayrollSetup.MasterCurrencyCode)
        ' Converts the configured cost with the two exchange rates and scales it by the count. For
        ' example, cost 500, PropExchangeRate 1, MasterExchangeRate 4 and count 2 give 500 * 1 / 4
        ' * 2 = 250.
        Dim xCost As Decimal = ((Cost * PropExchangeRate) / MasterExchangeRate) * TicketCount
        ' AwayFromZero rounds a midpoint up in size, so 2.345 at 2 decimals becomes 2.35, not the
        ' banker's 2.34.
        xCost = Math.Round(xCost, Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)

        Return xCost

    End Function

    ''' Summary : Get current Employee Ticket Balance
    ''' Parameters : Cluster, Property, Employee Number and AgeGroupCode
    ''' Returns : Decimal
    Public Function GetEmployeeTicketBalance(ByVal ClusterCode As String, PropertyCode As String, EmployeeNumber As String, ByVal AgeGroupCode As String) As Decimal Implements Interfaces.HR.IHR.GetEmployeeTicketBalance

        ' ToList makes the sum run in memory, so an employee with no tickets gets 0 instead of a
        ' null sum. The balance includes every flag, and debits lower it because their counts are
        ' negative.
        Return Decimal.Round(GetEmployeeTicketsByAgeGroupCode(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode).ToList().Sum(Function(T) T.TicketCount), 2, MidpointRounding.AwayFromZero)

    End Function

    ''' Summary : Get Expected Employee Ticket Balance
    ''' Parameters : Cluster, Property, EmployeeNumber, AgeGroupCode and BalanceCalculationDate
    ''' Returns : Decimal
    Public Function GetEmployeeTicketExpectedBalance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AgeGroupCode As String, ByVal BalanceCalculationDate As Date) As Decimal Implements Interfaces.HR.IHR.GetEmployeeTicketExpectedBalance

        Dim ExpectedBalance As Decimal = 0

        Dim CurrentBalance As Decimal = GetEmployeeTicketBalance(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode)
        Dim CurrentPayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)

        'Calculate Expected balance only if calculation date is in Current(Latest) Payroll Month 
        'In other cases return the current Balance
        If BalanceCalculationDate < CurrentPayrollMonth.FirstDate Then
            Return CurrentBalance
        Else
            'Calaculating Expected to add all AutoDailyCredit Tickets for future months, till the end of the specified BalanceCalculationMonth 
            ExpectedBalance = CurrentBalance

            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            'Calculating Expected balance until the end of the Month
            Dim StartOfTheMonth As Date
            Dim EndOfTheMonth As Date

            StartOfTheMonth = New Date(BalanceCalculationDate.Year, BalanceCalculationDate.Month, 1)
            EndOfTheMonth = StartOfTheMonth.AddMonths(1).AddDays(-1)

            ' Counts the calendar months from the current payroll month's end to the requested
            ' month. If LastDate is in March and the date is in May of the same year, this is 2
            ' and the loop covers March, April and May. If the date is in an earlier calendar
            ' month than LastDate, this is negative, the loop does not run and the current balance
            ' comes back unchanged.
            Dim noOfMonths = ((EndOfTheMonth.Year - CurrentPayrollMonth.LastDate.Year) * 12) + EndOfTheMonth.Month - CurrentPayrollMonth.LastDate.Month


            For i = 0 To noOfMonths

                ' This is rebuilt from LastDate on every pass. The month bounds worked out above
                ' only serve to get noOfMonths.
                StartOfTheMonth = New Date(CurrentPayrollMonth.LastDate.Year, CurrentPayrollMonth.LastDate.Month, 1)
                EndOfTheMonth = StartOfTheMonth.AddMonths(i + 1).AddDays(-1)

                ' PayMonth is matched as a two-digit month, a slash and a four-digit year, so the
                ' padding must stay.
                Dim AutoCredits = GetMonthlyAutoCreditEmployeeTickets(ClusterCode, PropertyCode, EmployeeNumber, EndOfTheMonth.Month.ToString().PadLeft(2, "0"c) & "/" & EndOfTheMonth.Year.ToString()).Where(Function(T) T.AgeGroupCode = AgeGroupCode).Select(Function(T) T.TicketCount)
                Dim CreditSum As Decimal = 0
                ' The Count guard keeps Sum from running on an empty query, which would fail when
                ' the database returns null for a non-nullable Decimal.
                If AutoCredits.Count > 0 Then CreditSum = AutoCredits.Sum()

                ' Auto credits already stored for the month are taken off before that month's
                ' accrual is added, so the month is not counted from both sources. Only a positive
                ' sum is taken off.
                If CreditSum > 0 Then ExpectedBalance -= CreditSum

                ExpectedBalance += GetEmployeeTicketAccrualByDate(Employee, AgeGroupCode, EndOfTheMonth)

            Next

            Return ExpectedBalance
        End If

    End Function

#End Region

#End Region

End Class

End Namespace
