' Bayan PR helpers for the new payroll month and the workflow requests of a month being closed, which the
' other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Returns the closing-month requests from GetWorkFlowRequestsByPayMonthForClosing that
        ''' have no LastOperProcessingDate yet. The filter runs in memory on the list that method
        ''' builds.
        ''' </summary>
        Private Function GetUnpostedWorkFlowRequests(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of WFRequest)
            Dim Request = GetWorkFlowRequestsByPayMonthForClosing(ClusterCode, PropertyCode, PayMonth)
            ' The double negation keeps a request only when LastOperProcessingDate is Nothing, so
            ' any request already stamped with a processing date is dropped.
            Return Request.Where(Function(rq) Not rq.LastOperProcessingDate IsNot Nothing).ToList
        End Function
        ''' <summary>
        ''' Builds the month that follows PayrollMonth and inserts it. NewPayrollMonth is ByRef so
        ''' the caller receives the created entity, and Commit is passed straight through to the
        ''' insert.
        ''' </summary>
        Private Sub InsertNewPayrollMonth(PayrollMonth As Entities.PayrollMonth, ByRef NewPayrollMonth As Entities.PayrollMonth, Commit As Boolean)
            'Get CutOffDate 
            Dim MainSetup As Entities.MainSetup = GetST().GetMainSetup(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)
            ' The cut-off day and the days mode come from the main setup of PayrollMonth's cluster
            ' and property, not from the old month, and are handed to GetFakePayrollMonth below.
            Dim MonthCutOffDay As Integer = MainSetup.MonthCutOffDay
            Dim MonthDaysModeCode As String = MainSetup.MonthDaysModeCode
            'Get New Calendar Month Start Date 
            Dim NewMonthStartDate As Date = DateAdd(DateInterval.Day, 1, PayrollMonth.LastDate)
            ' The new month starts the day after PayrollMonth.LastDate; for example, a LastDate of
            ' 25 March gives a start of 26 March. GetFakePayrollMonth receives that start, the
            ' cut-off day, True and the days mode.
            NewPayrollMonth = GetFakePayrollMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, NewMonthStartDate, MonthCutOffDay, True, MonthDaysModeCode)
            With DataContext
                ' The insert goes through a PayrollMonthPrst built on the same DataContext that
                ' the other PR helpers use.
                Dim prst As New PayrollMonthPrst(DataContext)
                prst.Insert(NewPayrollMonth, Commit)
            End With
        End Sub

        ''' <summary>
        ''' Collects the requests of a cluster and property that still count when PayMonth is
        ''' closed. These are requests whose state code is not "C", kept only if their type-specific
        ''' date falls on or before the month's boundary.
        ''' </summary>
        Public Function GetWorkFlowRequestsByPayMonthForClosing(ClusterCode As String, propertyCode As String, PayMonth As String) As List(Of WFRequest)
            ' The one PayrollMonth supplies two different boundaries below: EndDate for some
            ' request types and LastDate for others.
            Dim PayrollMonth As Entities.PayrollMonth = GetPayrollMonth(ClusterCode, propertyCode, PayMonth)
            With DataContext
                Dim prst As New WFRequestPrst(DataContext)
                ' The query filters only on cluster, property and state. The type and date tests
                ' run below in memory, on details parsed from RequestDetails by FillDetails.
                Dim Requests = prst.GetAll().Where(Function(Request) Request.ClusterCode = ClusterCode AndAlso Request.PropertyCode = propertyCode AndAlso Request.RequestStateCode <> "C")
                Dim WorkFlowRequests As New List(Of WFRequest)
                For Each Request As WFRequest In Requests
                    ' Vacation and public holiday requests are compared with the month's EndDate.
                    ' Termination, salary advance, state change and loan requests are compared
                    ' with LastDate.
                    Select Case Request.RequestTypeID
                        Case 1  'Vacation:: VacationStartDate <= EndDate
                            Dim RequestDetails As New WFRequests.VacationRequest
                            RequestDetails.FillDetails(Request.RequestDetails)
                            ' The test is <=, so a vacation starting on EndDate itself is
                            ' included.
                            If RequestDetails.VacationStartDate <= PayrollMonth.EndDate Then WorkFlowRequests.Add(Request)
                        Case 6  'Termination:: TerminationDate <= LastDate
                            Dim RequestDetails As New WFRequests.TerminationRequest
                            RequestDetails.FillDetails(Request.RequestDetails)
                            Dim LastDate As Date = PayrollMonth.LastDate
                            If RequestDetails.TerminationDate <= LastDate Then WorkFlowRequests.Add(Request)
                        Case 9 'Salary Advance:: AdvanceDate <= LastDate
                            Dim RequestDetails As New WFRequests.SalaryAdvanceRequest
                            RequestDetails.FillDetails(Request.RequestDetails)
                            Dim LastDate As Date = PayrollMonth.LastDate
                            If RequestDetails.AdvanceDate <= LastDate Then WorkFlowRequests.Add(Request)
                        Case 8  'Public Holidays:: DateFrom <= EndDate
                            Dim RequestDetails As New WFRequests.PublicHolidaysRequest
                            RequestDetails.FillDetails(Request.RequestDetails)
                            Dim EndDate As Date = PayrollMonth.EndDate
                            If RequestDetails.DateFrom <= EndDate Then WorkFlowRequests.Add(Request)
                        Case 2  'States Change:: MovmentDate <= LastDate
                            Dim RequestDetails As New WFRequests.StatesChangeRequest
                            RequestDetails.FillDetails(Request.RequestDetails)
                            Dim LastDate As Date = PayrollMonth.LastDate
                            If RequestDetails.MovmentDate <= LastDate Then WorkFlowRequests.Add(Request)
                        Case 7  'Loan:: InstallmentStartDate <= LastDate
                            Dim RequestDetails As New WFRequests.LoanRequest
                            RequestDetails.FillDetails(Request.RequestDetails)
                            Dim LastDate As Date = PayrollMonth.LastDate
                            If RequestDetails.InstallmentStartDate <= LastDate Then WorkFlowRequests.Add(Request)
                        ' Any other request type is kept with no date test.
                        Case Else
                            WorkFlowRequests.Add(Request)
                    End Select
                Next
                Return WorkFlowRequests
            End With
        End Function

    End Class

End Namespace
