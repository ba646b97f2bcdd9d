Imports Raldano.Core
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.HR

Namespace Daltedex.Business.HR

    Partial Public Class HR

        ''' <summary>
        ''' The ticket rows as the ticket views (HR.TerminationAndTicketQueries) list them: of the year when TicketYear is
        ''' given, ordered by date, each with the employee's ticket balance before and after it (the
        ''' counts are signed: credits add, debits subtract) and the balance after the last row as
        ''' the current balance. An "A" adjustment flag marks an adjustment, as InsertEmployeeTicket
        ''' (HR.EmployeeTickets) writes it.
        ''' </summary>
        Private Function GetEmployeeTicketsView(ByVal EmployeeTickets As IQueryable(Of EmployeeTicket), ByVal TicketYear As Integer?) As List(Of Transactions.Ticket)
            Dim Tickets = EmployeeTickets.OrderBy(Function(T) T.TicketDate).ToList
            Dim TicketsView As New List(Of Transactions.Ticket)
            Dim Balance As Decimal = 0D
            For Each T In Tickets
                Dim BalanceBefore As Decimal = Balance
                Balance += T.TicketCount
                If TicketYear.HasValue AndAlso T.TicketDate.Year <> TicketYear.Value Then Continue For
                TicketsView.Add(New Transactions.Ticket With {
                    .ClusterCode = T.ClusterCode, .PropertyCode = T.PropertyCode, .EmployeeNumber = T.EmployeeNumber,
                    .AgeGroupCode = T.AgeGroupCode,
                    .AgeGroupName = If(T.AgeGroup Is Nothing, Nothing, T.AgeGroup.AgeGroupName),
                    .AgeGroupNameAlternate = If(T.AgeGroup Is Nothing, Nothing, T.AgeGroup.AgeGroupNameAlternate),
                    .AdjustmentFlag = T.AdjustmentFlag, .Adjustment = (T.AdjustmentFlag = "A"),
                    .TicketDate = T.TicketDate, .BalanceBefore = BalanceBefore, .TicketCount = T.TicketCount, .BalanceAfter = Balance,
                    .TicketCost = T.TicketCost, .TicketDescription = T.TicketDescription,
                    .AddedBySystem = T.AddedBySystem, .Posted = T.Posted, .Credit = T.Credit, .PayMonth = T.PayMonth})
            Next
            TicketsView.ForEach(Sub(View) View.CurrentBalance = Balance)
            Return TicketsView
        End Function

        ''' <summary>
        ''' A ticket-entitled employee needs a ticket class, a ticket sector and a number of months
        ''' per ticket (as the Bayan line's ValidateEmployeeTicket of the profile, HR.EmployeeMedicalInsurance).
        ''' </summary>
        Private Sub ValidateEmployeeTicket(ByRef pmEmployee As Employee)

            If pmEmployee.TicketEntitlement Then

                If String.IsNullOrEmpty(pmEmployee.TicketClassCode) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.TicketClassCode))

                ElseIf String.IsNullOrEmpty(pmEmployee.TicketSectorCode) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.TicketSectorCode))

                ElseIf Not pmEmployee.MonthsPerTicketEntitlement.HasValue OrElse pmEmployee.MonthsPerTicketEntitlement = 0 Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.MonthsPerTicketEntitlement))

                End If

            End If

        End Sub

    End Class

End Namespace
