Imports System.ServiceModel
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Interfaces.HR

' IHR members that the first commit's HR holds under the same name and signature without an Implements clause: the contract reaches them here.
Namespace Daltedex.Business.HR
    Partial Public Class HR

        Private Function IHR_GetEmployeeTicketsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeTicket) Implements IHR.GetEmployeeTicketsByPropertyCode
            Return GetEmployeeTicketsByPropertyCode(ClusterCode, PropertyCode)
        End Function

        Private Function IHR_GetEmployeeTickets(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeTicket) Implements IHR.GetEmployeeTickets
            Return GetEmployeeTickets(ClusterCode, PropertyCode, EmployeeNumber)
        End Function

        Private Function IHR_GetEmployeeTicketsByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String) As IQueryable(Of Entities.EmployeeTicket) Implements IHR.GetEmployeeTicketsByAgeGroupCode
            Return GetEmployeeTicketsByAgeGroupCode(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode)
        End Function

        Private Function IHR_GetEmployeeTicket(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AdjustmentFlag As String, AgeGroupCode As String, TicketDate As Date) As Entities.EmployeeTicket Implements IHR.GetEmployeeTicket
            Return GetEmployeeTicket(ClusterCode, PropertyCode, EmployeeNumber, AdjustmentFlag, AgeGroupCode, TicketDate)
        End Function

        Private Function IHR_GetEmployeeTicketYears(ClusterCode As String, PropertyCode As String) As List(Of Integer) Implements IHR.GetEmployeeTicketYears
            Return GetEmployeeTicketYears(ClusterCode, PropertyCode)
        End Function

        Private Function IHR_GetEmployeeTicketsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TicketYear As Integer?) As List(Of Views.HR.Transactions.Ticket) Implements IHR.GetEmployeeTicketsView
            Return GetEmployeeTicketsView(ClusterCode, PropertyCode, EmployeeNumber, TicketYear)
        End Function

        Private Function IHR_GetEmployeeTicketsViewByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketYear As Integer?) As List(Of Views.HR.Transactions.Ticket) Implements IHR.GetEmployeeTicketsViewByAgeGroupCode
            Return GetEmployeeTicketsViewByAgeGroupCode(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode, TicketYear)
        End Function

        Private Function IHR_GetEmployeeTicketCost(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketCount As Decimal) As Decimal? Implements IHR.GetEmployeeTicketCost
            Return GetEmployeeTicketCost(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode, TicketCount)
        End Function

        Private Sub IHR_InsertEmployeeTicket(EmployeeTicket As Entities.EmployeeTicket, UserID As Integer?, ApplyValidation As Boolean, Commit As Boolean) Implements IHR.InsertEmployeeTicket
            InsertEmployeeTicket(EmployeeTicket, UserID, ApplyValidation, Commit)
        End Sub

        Private Function IHR_GetEmployeesVacationsCurrentBalances(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeVacationBalance) Implements IHR.GetEmployeesVacationsCurrentBalances
            Return GetEmployeesVacationsCurrentBalances(ClusterCode, PropertyCode)
        End Function

        Private Function IHR_GetEmployeeVacationCurrentBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As Decimal Implements IHR.GetEmployeeVacationCurrentBalance
            Return GetEmployeeVacationCurrentBalance(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
        End Function

        Private Function IHR_GetEmployeeCalculatedExpectedVacationBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationStartDate As DateTime) As Decimal Implements IHR.GetEmployeeCalculatedExpectedVacationBalance
            Return GetEmployeeCalculatedExpectedVacationBalance(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, VacationStartDate)
        End Function

        Private Sub IHR_CalculateEmployeeVacationCurrentBalance(Employee As Entities.Employee, CurrentPayrollMonth As Entities.PayrollMonth, VacationTypeCode As String, Commit As Boolean) Implements IHR.CalculateEmployeeVacationCurrentBalance
            CalculateEmployeeVacationCurrentBalance(Employee, CurrentPayrollMonth, VacationTypeCode, Commit)
        End Sub

        Private Sub IHR_DeleteEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) Implements IHR.DeleteEmployee
            DeleteEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        End Sub

    End Class
End Namespace
