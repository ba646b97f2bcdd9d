' Counts the calendar days a terminated employee falls inside a payroll period, and turns approved
' workflow requests (vacation, warning, recognition, termination) into HR records. Day counting
' clips the employee's active span to the payroll month, then intersects it with the requested
' period through GetOverlapInterval, counting both end dates. Each Post method passes False as the
' commit flag to every helper it calls, so the tickets, vacation records and workflow updates for
' one request wait in the shared DataContext. They are written by a single SaveChanges(True) at
' the end, and only when the caller passes Commit = True.
Imports System.Transactions
Imports Raldano.Bayan.Entities.Statistics
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements Interfaces.HR.IHR

#Region "Payroll"
#Region "Private"

    ''' <summary>
    ''' Returns inclusive calendar days with no off-day exclusion: 0 if termination falls before the
    ''' month, the current-employee count if it falls after the month, otherwise the days from the
    ''' later of StartDate and the month's first date up to TerminationDate, clipped to the period
    ''' when the period is not the whole month.
    ''' </summary>
    Private Function GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date?) As Decimal
        'employee terminated during the month
        Dim LocalOverlapIntervalStartDate As Date?
        Dim LocalOverLapIntervalEndDate As Date?
        Dim TotalDays As Decimal

        ' TerminationDate is used with .Value below, so a missing date has to stop the calculation
        ' here.
        If Employee.TerminationDate Is Nothing Then Throw New Exception("Employee terminated with no termination date.")

        If Employee.TerminationDate < PayrollMonth.FirstDate Then
            GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays = 0
        ElseIf Employee.TerminationDate > PayrollMonth.LastDate Then
            ' An employee terminated after this month worked the whole of it, so they are counted
            ' like a current employee.
            GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays = GetCurrentEmployeeTotalDaysWithoutExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
        Else
            ' A Nothing PeriodEndDate makes this comparison Nothing, which If treats as False, so
            ' an open-ended period takes the overlap branch below.
            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate <= PayrollMonth.LastDate Then

                    ' From here on TerminationDate is inside the month, and with this check
                    ' StartDate is never after it, so one of the two branches below always sets
                    ' TotalDays.
                    If Employee.StartDate > Employee.TerminationDate Then Throw New Exception("Termination date should be greater than start date.")

                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        Dim tempTS As TimeSpan = Employee.TerminationDate.Value.Subtract(PayrollMonth.FirstDate)
                        ' Adding 1 counts both ends, e.g. month 1–31 March and termination on 10
                        ' March gives 9 + 1 = 10 days.
                        TotalDays = tempTS.Days + 1
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        Dim tempTS As TimeSpan = Employee.TerminationDate.Value.Subtract(Employee.StartDate)
                        ' Hired and terminated in the same month, e.g. start 5 March and
                        ' termination 10 March gives 5 + 1 = 6 days.
                        TotalDays = tempTS.Days + 1
                    End If
                End If
                Return TotalDays
            Else
                If Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate <= PayrollMonth.LastDate Then

                    If Employee.StartDate > Employee.TerminationDate Then Throw New Exception("Termination date should be greater than start date.")

                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        ' The active span inside the month is intersected with the requested
                        ' period; a Nothing period end is treated as open by GetOverlapInterval.
                        GetOverlapInterval(PayrollMonth.FirstDate, Employee.TerminationDate, PeriodStartDate, PeriodEndDate, LocalOverlapIntervalStartDate, LocalOverLapIntervalEndDate)
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        GetOverlapInterval(Employee.StartDate, Employee.TerminationDate, PeriodStartDate, PeriodEndDate, LocalOverlapIntervalStartDate, LocalOverLapIntervalEndDate)
                    End If

                    ' No overlap means the employee was not active during the requested period, so
                    ' it contributes 0 days.
                    If Not LocalOverlapIntervalStartDate.HasValue OrElse Not LocalOverLapIntervalEndDate.HasValue Then
                        Return 0
                    Else
                        Dim tempTS As TimeSpan = LocalOverLapIntervalEndDate.Value.Subtract(LocalOverlapIntervalStartDate.Value)
                        ' E.g. active 1–10 March and a period of 6–20 March overlap as 6–10 March,
                        ' which gives 4 + 1 = 5 days.
                        TotalDays = tempTS.Days + 1
                    End If
                End If

                Return TotalDays
            End If
        End If
    End Function
    ''' <summary>
    ''' This function used to get Overlap interval of two sets of dates
    ''' </summary>
    ''' <param name="FirstPeriodStartDate">First period start date</param>
    ''' <param name="FirstPeriodEndDate">First period end date</param>
    ''' <param name="SecondPeriodStartDate">Second period start date</param>
    ''' <param name="SecondPeriodEndDate">Second period end date</param>
    ''' <param name="OverlapIntervalStartDate">Calculated overlap interval start date</param>
    ''' <param name="OverLapIntervalEndDate">Calculated overlap interval end date</param>
    Public Sub GetOverlapInterval(ByVal FirstPeriodStartDate As Date, ByVal FirstPeriodEndDate As Date, ByVal SecondPeriodStartDate As Date, ByVal SecondPeriodEndDate As Date?, ByRef OverlapIntervalStartDate As Date?, ByRef OverLapIntervalEndDate As Date?)
        ' Covers three cases: the second period starts before, inside or after the first. Together
        ' they cover every start date, so both ByRef outputs are always assigned. A Nothing second
        ' end means an open-ended period, and the second period's end is not checked against its
        ' own start.
        If SecondPeriodStartDate < FirstPeriodStartDate Then
            'second period end date should be greater than first period start date
            If SecondPeriodEndDate IsNot Nothing AndAlso SecondPeriodEndDate < FirstPeriodStartDate Then
                ' The second period ends before the first begins, so both outputs are Nothing to
                ' mark no overlap; an end equal to the first start falls through and gives a
                ' one-day overlap.
                OverlapIntervalStartDate = Nothing
                OverLapIntervalEndDate = Nothing
            ElseIf SecondPeriodEndDate Is Nothing OrElse SecondPeriodEndDate > FirstPeriodEndDate Then
                ' The second period covers the whole first period, so the overlap is the first
                ' period itself.
                OverlapIntervalStartDate = FirstPeriodStartDate
                OverLapIntervalEndDate = FirstPeriodEndDate
            ElseIf SecondPeriodEndDate <= FirstPeriodEndDate Then
                OverlapIntervalStartDate = FirstPeriodStartDate
                ' E.g. first 1–31 March and second 15 February–10 March give 1–10 March.
                OverLapIntervalEndDate = SecondPeriodEndDate
            End If
        ElseIf SecondPeriodStartDate >= FirstPeriodStartDate AndAlso SecondPeriodStartDate <= FirstPeriodEndDate Then
            ' The overlap starts at the second start and ends at the earlier of the two ends, e.g.
            ' second 20 March–Nothing against 1–31 March gives 20–31 March.
            If SecondPeriodEndDate Is Nothing OrElse SecondPeriodEndDate > FirstPeriodEndDate Then
                OverlapIntervalStartDate = SecondPeriodStartDate
                OverLapIntervalEndDate = FirstPeriodEndDate
            Else
                OverlapIntervalStartDate = SecondPeriodStartDate
                OverLapIntervalEndDate = SecondPeriodEndDate
            End If
        ElseIf SecondPeriodStartDate > FirstPeriodEndDate Then
            ' Starting after the first period ends leaves no overlap.
            OverlapIntervalStartDate = Nothing
            OverLapIntervalEndDate = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Returns only the start of the overlap, which is Nothing when the periods do not meet.
    ''' </summary>
    Private Function GetOverlapIntervalStartDate(ByVal FirstPeriodStartDate As Date, ByVal FirstPeriodEndDate As Date, ByVal SecondPeriodStartDate As Date, ByVal SecondPeriodEndDate As Date?) As Date?
        Dim OverlapIntervalStartDate, OverLapIntervalEndDate As Date?
        GetOverlapInterval(FirstPeriodStartDate, FirstPeriodEndDate, SecondPeriodStartDate, SecondPeriodEndDate, OverlapIntervalStartDate, OverLapIntervalEndDate)
        Return OverlapIntervalStartDate
    End Function
    ''' <summary>
    ''' Returns only the end of the overlap, which is Nothing when the periods do not meet.
    ''' </summary>
    Private Function GetOverlapIntervalEndDate(ByVal FirstPeriodStartDate As Date, ByVal FirstPeriodEndDate As Date, ByVal SecondPeriodStartDate As Date, ByVal SecondPeriodEndDate As Date?) As Date?
        Dim OverlapIntervalStartDate, OverLapIntervalEndDate As Date?
        GetOverlapInterval(FirstPeriodStartDate, FirstPeriodEndDate, SecondPeriodStartDate, SecondPeriodEndDate, OverlapIntervalStartDate, OverLapIntervalEndDate)
        Return OverLapIntervalEndDate
    End Function
#End Region
#End Region
#Region "Wokflow"
#Region "Private"
    ''' <summary>
    ''' Returns the first record that matches all five keys, or Nothing when there is none.
    ''' </summary>
    Private Function GetEmployeeMonthlyPayrollVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String, VacationTypeCode As String) As MonthlyPayrollVacation
        Return New MonthlyPayrollVacationPrst(DataContext).GetAll.Where(Function(MV As MonthlyPayrollVacation) MV.ClusterCode = ClusterCode AndAlso _
                                                                                                           MV.PropertyCode = PropertyCode AndAlso _
                                                                                                           MV.EmployeeNumber = EmployeeNumber AndAlso _
                                                                                                           MV.PayMonth = PayMonth AndAlso _
                                                                                                           MV.VacationTypeCode = VacationTypeCode).FirstOrDefault
    End Function

    Public Sub PostVacationRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal VacationRequest As Entities.Extensions.WFRequests.VacationRequest, ByVal TicketDate As Date?, UserID As Integer, Commit As Boolean) Implements Interfaces.HR.IHR.PostVacationRequest
        ' Validation runs once, before any ticket is posted, whenever at least one ticket category
        ' has a positive count.
        If VacationRequest.AdultTickets > 0 Or VacationRequest.ChildTickets > 0 Or VacationRequest.InfantTickets > 0 Then
            ValidatePostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber)
        End If

        If VacationRequest.AdultTickets > 0 Then
            ' Each passenger category is posted as its own ticket request with its own code letter
            ' and count, and all are linked to the same RequestID.
            PostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber, "A", TicketDate, VacationRequest.TicketClass, VacationRequest.TicketSector, VacationRequest.AdultTickets, RequestID, VacationRequest.Description, UserID, False)
        End If

        If VacationRequest.ChildTickets > 0 Then
            PostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber, "C", TicketDate, VacationRequest.TicketClass, VacationRequest.TicketSector, VacationRequest.ChildTickets, RequestID, VacationRequest.Description, UserID, False)
        End If

        If VacationRequest.InfantTickets > 0 Then
            PostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber, "I", TicketDate, VacationRequest.TicketClass, VacationRequest.TicketSector, VacationRequest.InfantTickets, RequestID, VacationRequest.Description, UserID, False)
        End If

        ' A request with AdvanceSalary set goes through the prepayment posting; otherwise the
        ' plain vacation posting is used. Both are called with commit False.
        If VacationRequest.AdvanceSalary Then
            PostEmployeePrepaymentVacationRequest(ClusterCode, PropertyCode, RequestID, EmployeeNumber, VacationRequest, UserID, False)
        Else
            PostEmployeeVacationRequest(ClusterCode, PropertyCode, RequestID, EmployeeNumber, VacationRequest, UserID, False)
        End If

        ' With Commit False nothing is saved here, and the caller must call SaveChanges so the
        ' tickets and the vacation are written together.
        If Commit = True Then SaveChanges(True)

    End Sub

    ''' <summary>
    ''' Copies the warning fields and the request's attachment into a new EmployeeWarning, then
    ''' posts the workflow request. Both are saved in one SaveChanges when Commit is True.
    ''' </summary>
    Public Sub PostWarningRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal WarningRequest As Entities.Extensions.WFRequests.WarningRequest, Commit As Boolean) Implements Interfaces.HR.IHR.PostWarningRequest
        ' The workflow request is read so that the person who raised it is recorded on the
        ' warning.
        Dim WFRequest As WFRequest = GetWFRequest(ClusterCode, PropertyCode, RequestID)
        Dim EmployeeWarning As New EmployeeWarning
        EmployeeWarning.ClusterCode = ClusterCode
        EmployeeWarning.PropertyCode = PropertyCode
        EmployeeWarning.EmployeeNumber = EmployeeNumber
        EmployeeWarning.WFRequestID = RequestID
        EmployeeWarning.WarningReasonCode = WarningRequest.WarningReasonCode
        EmployeeWarning.WarningTypeCode = WarningRequest.WarningTypeCode
        ' The attachment is optional; without one the warning document fields are left unset.
        Dim RequestAttachment As WFRequestAttachment = GetRequestAttachment(ClusterCode, PropertyCode, RequestID)
        If Not RequestAttachment Is Nothing Then
            EmployeeWarning.WarningDocument = RequestAttachment.Attachment
            EmployeeWarning.WarningDocumentType = RequestAttachment.AttachmentType
        End If
        EmployeeWarning.WarningDescription = WarningRequest.Description
        EmployeeWarning.WarningDate = WarningRequest.WarningDate
        EmployeeWarning.RequestedByNumber = WFRequest.RequestedByNumber
        EmployeeWarning.RequestedByPropertyCode = WFRequest.Requester.PropertyCode
        InsertEmployeeWarning(EmployeeWarning, False)
        ' The workflow request is posted with Nothing for the property code and employee number,
        ' unlike the termination path, which passes the posting user's values.
        PostWFRequest(ClusterCode, PropertyCode, RequestID, Nothing, Nothing, False)
        If Commit = True Then SaveChanges(True)
    End Sub

    ''' <summary>
    ''' Works the same way as PostWarningRequest but builds an EmployeeRecognition; the record and
    ''' the workflow posting share one save when Commit is True.
    ''' </summary>
    Public Sub PostRecognitionRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal RecognitionRequest As Entities.Extensions.WFRequests.RecognitionRequest, Commit As Boolean) Implements Interfaces.HR.IHR.PostRecognitionRequest
        Dim WFRequest As WFRequest = GetWFRequest(ClusterCode, PropertyCode, RequestID)
        Dim EmployeeRecognition As New EmployeeRecognition
        EmployeeRecognition.ClusterCode = ClusterCode
        EmployeeRecognition.PropertyCode = PropertyCode
        EmployeeRecognition.EmployeeNumber = EmployeeNumber
        EmployeeRecognition.WFRequestID = RequestID
        EmployeeRecognition.RecognitionReasonCode = RecognitionRequest.RecognitionReasonCode
        Dim RequestAttachment As WFRequestAttachment = GetRequestAttachment(ClusterCode, PropertyCode, RequestID)
        If Not RequestAttachment Is Nothing Then
            EmployeeRecognition.RecognitionDocument = RequestAttachment.Attachment
            EmployeeRecognition.RecognitionDocumentType = RequestAttachment.AttachmentType
        End If
        EmployeeRecognition.RecognitionDescription = RecognitionRequest.Description
        EmployeeRecognition.RecognitionDate = RecognitionRequest.RecognitionDate
        EmployeeRecognition.RequestedByNumber = WFRequest.RequestedByNumber
        EmployeeRecognition.RequestedByPropertyCode = WFRequest.Requester.PropertyCode
        InsertEmployeeRecognition(EmployeeRecognition, False)
        PostWFRequest(ClusterCode, PropertyCode, RequestID, Nothing, Nothing, False)
        If Commit = True Then SaveChanges(True)
    End Sub

    ''' <summary>
    ''' Builds a CareerTermination from the request and passes it to TerminateEmployee. It then
    ''' posts the workflow request under the acting user's default property code and employee
    ''' number, and saves once at the end if Commit is True.
    ''' </summary>
    Public Sub PostTerminationRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal TerminationRequest As Entities.Extensions.WFRequests.TerminationRequest, ByVal TerminationCalculationDate As Date, UserID As Integer, Commit As Boolean) Implements Interfaces.HR.IHR.PostTerminationRequest
        Dim Employee As New Employee
        Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

        Dim CareerTermination As New CareerTermination
        CareerTermination.ClusterCode = ClusterCode
        CareerTermination.PropertyCode = PropertyCode
        CareerTermination.EmployeeNumber = EmployeeNumber
        CareerTermination.WFRequestID = RequestID
        CareerTermination.TerminationReasonCode = TerminationRequest.TerminationReasonCode
        CareerTermination.TerminationNotes = TerminationRequest.Description
        CareerTermination.EligibleForRehiring = TerminationRequest.EligableForrehiring
        CareerTermination.Voluntary = TerminationRequest.Voluntary
        CareerTermination.ExternalRelocation = TerminationRequest.ExternalRelocation
        CareerTermination.InternalRelocation = TerminationRequest.InternalRelocation
        CareerTermination.InformDate = TerminationRequest.InformDate
        ' The record starts unposted and not reverted, with no pay month assigned yet.
        CareerTermination.PayMonth = Nothing
        CareerTermination.Posted = False
        CareerTermination.Reverted = False
        ' MovementDate holds the termination date from the request, while
        ' TerminationCalculationDate is a separate caller-supplied date.
        CareerTermination.MovementDate = TerminationRequest.TerminationDate
        CareerTermination.TerminationCalculationDate = TerminationCalculationDate
        TerminateEmployee(Employee, CareerTermination, UserID, False)
        ' The acting user is looked up so that their default property code and employee number can
        ' be passed to PostWFRequest.
        Dim User As User = GetST().GetUser(ClusterCode, UserID)
        PostWFRequest(ClusterCode, PropertyCode, RequestID, User.DefaultPropertyCode, User.EmployeeNumber, False)
        ' Termination and workflow posting are both deferred, so one save writes them together or
        ' neither is written.
        If Commit = True Then SaveChanges(True)
    End Sub

#End Region
#End Region

End Class
End Namespace
