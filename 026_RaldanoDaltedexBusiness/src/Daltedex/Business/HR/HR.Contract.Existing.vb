Imports System.ServiceModel
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Interfaces.HR

' IHR members that 014's HR holds under the same name and signature without an Implements clause: the contract reaches them here.
' Below them, IHR members that 014's HR (or 003's PR) holds under another name or form: each calls that body, with
' the entity its keys give where the body takes the entity.
Namespace Daltedex.Business.HR
    Partial Public Class HR

        ''' <summary>
        ''' Each private IHR_ member routes one interface call to the class's public member of the
        ''' same name and parameters. Because these are private, outside code reaches them only
        ''' through an IHR reference, while direct calls on HR go to the public members.
        ''' </summary>
        Private Function IHR_GetEmployeeTicketsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeTicket) Implements IHR.GetEmployeeTicketsByPropertyCode
            Return GetEmployeeTicketsByPropertyCode(ClusterCode, PropertyCode)
        End Function

        Private Function IHR_GetEmployeeTickets(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeTicket) Implements IHR.GetEmployeeTickets
            Return GetEmployeeTickets(ClusterCode, PropertyCode, EmployeeNumber)
        End Function

        Private Function IHR_GetEmployeeTicketsByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String) As IQueryable(Of Entities.EmployeeTicket) Implements IHR.GetEmployeeTicketsByAgeGroupCode
            Return GetEmployeeTicketsByAgeGroupCode(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode)
        End Function

        ''' <summary>
        ''' Arguments are passed in the same order. The adjustment flag, age group and ticket date
        ''' together pick one ticket.
        ''' </summary>
        Private Function IHR_GetEmployeeTicket(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AdjustmentFlag As String, AgeGroupCode As String, TicketDate As Date) As Entities.EmployeeTicket Implements IHR.GetEmployeeTicket
            Return GetEmployeeTicket(ClusterCode, PropertyCode, EmployeeNumber, AdjustmentFlag, AgeGroupCode, TicketDate)
        End Function

        Private Function IHR_GetEmployeeTicketYears(ClusterCode As String, PropertyCode As String) As List(Of Integer) Implements IHR.GetEmployeeTicketYears
            Return GetEmployeeTicketYears(ClusterCode, PropertyCode)
        End Function

        ''' <summary>
        ''' TicketYear is nullable and is passed on unchanged; how Nothing is handled is up to the
        ''' callee.
        ''' </summary>
        Private Function IHR_GetEmployeeTicketsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TicketYear As Integer?) As List(Of Views.HR.Transactions.Ticket) Implements IHR.GetEmployeeTicketsView
            Return GetEmployeeTicketsView(ClusterCode, PropertyCode, EmployeeNumber, TicketYear)
        End Function

        Private Function IHR_GetEmployeeTicketsViewByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketYear As Integer?) As List(Of Views.HR.Transactions.Ticket) Implements IHR.GetEmployeeTicketsViewByAgeGroupCode
            Return GetEmployeeTicketsViewByAgeGroupCode(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode, TicketYear)
        End Function

        Private Function IHR_GetEmployeeTicketCost(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketCount As Decimal) As Decimal? Implements IHR.GetEmployeeTicketCost
            Return GetEmployeeTicketCost(ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode, TicketCount)
        End Function

        ''' <summary>
        ''' Commit is forwarded unchanged, so the callee decides whether this insert is saved now or
        ''' left pending on DataContext.
        ''' </summary>
        Private Sub IHR_InsertEmployeeTicket(EmployeeTicket As Entities.EmployeeTicket, UserID As Integer?, ApplyValidation As Boolean, Commit As Boolean) Implements IHR.InsertEmployeeTicket
            InsertEmployeeTicket(EmployeeTicket, UserID, ApplyValidation, Commit)
        End Sub

        Private Function IHR_GetEmployeesVacationsCurrentBalances(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeVacationBalance) Implements IHR.GetEmployeesVacationsCurrentBalances
            Return GetEmployeesVacationsCurrentBalances(ClusterCode, PropertyCode)
        End Function

        Private Function IHR_GetEmployeeVacationCurrentBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As Decimal Implements IHR.GetEmployeeVacationCurrentBalance
            Return GetEmployeeVacationCurrentBalance(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
        End Function

        ''' <summary>
        ''' VacationStartDate is passed through, so the expected balance is computed by the callee
        ''' for that date.
        ''' </summary>
        Private Function IHR_GetEmployeeCalculatedExpectedVacationBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationStartDate As DateTime) As Decimal Implements IHR.GetEmployeeCalculatedExpectedVacationBalance
            Return GetEmployeeCalculatedExpectedVacationBalance(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, VacationStartDate)
        End Function

        ''' <summary>
        ''' The employee and current payroll month are passed as entities, so the caller must have
        ''' loaded them beforehand.
        ''' </summary>
        Private Sub IHR_CalculateEmployeeVacationCurrentBalance(Employee As Entities.Employee, CurrentPayrollMonth As Entities.PayrollMonth, VacationTypeCode As String, Commit As Boolean) Implements IHR.CalculateEmployeeVacationCurrentBalance
            CalculateEmployeeVacationCurrentBalance(Employee, CurrentPayrollMonth, VacationTypeCode, Commit)
        End Sub

        Private Sub IHR_DeleteEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) Implements IHR.DeleteEmployee
            DeleteEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        End Sub

        ''' <summary>
        ''' GetEmployeeVacations supplies the employee's vacations. Filtering by VacationYear and
        ''' shaping into view rows both happen inside CreateEmployeeVacationsView, not here.
        ''' </summary>
        Public Function GetEmployeeVacationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationYear As Integer?) As List(Of Views.HR.Transactions.Vacation) Implements IHR.GetEmployeeVacationsView
            Return CreateEmployeeVacationsView(GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber), VacationYear)
        End Function

        Public Function GetEmployeeVacationsViewByVacationTypeCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationYear As Integer?) As List(Of Views.HR.Transactions.Vacation) Implements IHR.GetEmployeeVacationsViewByVacationTypeCode
            ' The type filter is added to the query before it is handed on, so both view methods
            ' share one building routine with different inputs.
            Return CreateEmployeeVacationsView(GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(V) V.VacationTypeCode = VacationTypeCode), VacationYear)
        End Function

        ''' <summary>
        ''' The tickets of each age group, then the vacation (HR.RequestPosting), in the order the Bayan HR posts a vacation request; the
        ''' Daltedex line holds no prepayment vacation posting, so the vacation is posted by PostEmployeeVacationRequest.
        ''' </summary>
        Public Sub PostVacationRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, VacationRequest As VacationRequest, TicketDate As DateTime?, UserID As Integer, Commit As Boolean) Implements IHR.PostVacationRequest
            ' Validation runs once, before any ticket is posted, and only when at least one ticket
            ' count is positive. A request with no tickets skips it and goes straight to the
            ' vacation.
            If VacationRequest.AdultTickets > 0 Or VacationRequest.ChildTickets > 0 Or VacationRequest.InfantTickets > 0 Then ValidatePostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber)
            ' Each ticket kind is posted under its own age group code, "A", "C" or "I", with its
            ' own count. For example, 2 adult, 0 child and 1 infant ticket give two calls: "A"
            ' with 2 and "I" with 1. All share the request ID, class, sector and description.
            If VacationRequest.AdultTickets > 0 Then PostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber, "A", TicketDate, VacationRequest.TicketClass, VacationRequest.TicketSector, VacationRequest.AdultTickets, RequestID, VacationRequest.Description, UserID, False)
            If VacationRequest.ChildTickets > 0 Then PostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber, "C", TicketDate, VacationRequest.TicketClass, VacationRequest.TicketSector, VacationRequest.ChildTickets, RequestID, VacationRequest.Description, UserID, False)
            If VacationRequest.InfantTickets > 0 Then PostTicketRequest(ClusterCode, PropertyCode, EmployeeNumber, "I", TicketDate, VacationRequest.TicketClass, VacationRequest.TicketSector, VacationRequest.InfantTickets, RequestID, VacationRequest.Description, UserID, False)
            ' The vacation is posted after the tickets, also with Commit False, so nothing has
            ' been saved yet at this point.
            PostEmployeeVacationRequest(ClusterCode, PropertyCode, RequestID, EmployeeNumber, VacationRequest, UserID, False)
            ' A single save covers the tickets and the vacation. With Commit False, the caller
            ' must later call SaveChanges(True) for any of it to reach the database.
            SaveChanges(Commit)
        End Sub

        ''' <summary>The months and the setup flag that TerminateEmployee (HR.TerminationValidation) checks a termination date against.</summary>
        Public Sub ValidateEmployeeTerminationDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TerminationDate As Date) Implements IHR.ValidateEmployeeTerminationDate
            ' The current month is read first because the previous month is found from its
            ' FirstDate.
            Dim CurrentPayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            ' This calls the overload that takes the previous month, the current month and the
            ' property's AllowTerminationOnClosedMonth setting. The previous month is passed as
            ' returned, including Nothing.
            ValidateEmployeeTerminationDate(ClusterCode, PropertyCode, EmployeeNumber, TerminationDate, GetST.GetPreviousPayrollMonthByFirstDate(ClusterCode, PropertyCode, CurrentPayrollMonth.FirstDate), CurrentPayrollMonth, GetST.GetProperty(ClusterCode, PropertyCode).HRSetup.AllowTerminationOnClosedMonth)
        End Sub

        Public Sub CheckTransactionsAfterTerminationDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TerminationDate As Date) Implements IHR.CheckTransactionsAfterTerminationDate
            ' The employee is resolved by its keys through GetEmployee. When none matches, Nothing
            ' is passed on.
            CheckTransactionsAfterTerminationDate(GetEmployee(ClusterCode, PropertyCode, EmployeeNumber), TerminationDate)
        End Sub

        Public Sub DeleteEmployeeSuspension(ClusterCode As String, PropertyCode As String, SuspensionID As Integer, UserID As Integer) Implements IHR.DeleteEmployeeSuspension
            ' Find searches by primary key values in this order (cluster, property, suspension
            ' ID). It checks entities the context already tracks before querying and gives Nothing
            ' when no row exists.
            DeleteEmployeeSuspension(DataContext.Set(Of Entities.EmployeeSuspension)().Find(ClusterCode, PropertyCode, SuspensionID), UserID)
        End Sub

        ''' <summary>The document of the view, with its pages, for the employee of the keys.</summary>
        Public Sub InsertEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, Commit As Boolean) Implements IHR.InsertEmployeeOfficialDocument
            ' The keys are copied onto the document and onto each page, so the parent and its
            ' attachments share the same cluster, property, employee and document type.
            Dim Document As New Entities.EmployeeOfficialDocument With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber,
                .DocumentTypeCode = OfficalDocumentView.DocumentTypeCode, .DocumentNumber = OfficalDocumentView.DocumentNumber,
                .IssueDate = OfficalDocumentView.IssueDate, .IssuePlace = OfficalDocumentView.IssuePlace, .ExpiryDate = OfficalDocumentView.ExpiryDate}
            ' A view with no AttachmentsView produces a document without pages.
            If OfficalDocumentView.AttachmentsView IsNot Nothing Then
                For Each AttachmentView In OfficalDocumentView.AttachmentsView
                    ' Pages are added to the document's collection, so they travel with Document
                    ' into InsertEmployeeOfficialDocument.
                    Document.EmployeeOfficialDocumentAttachments.Add(New Entities.EmployeeOfficialDocumentAttachment With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber,
                        .DocumentTypeCode = OfficalDocumentView.DocumentTypeCode, .PageNumber = AttachmentView.PageNumber, .Attachment = AttachmentView.Attachment, .AttachmentType = AttachmentView.AttachmentType})
                Next
            End If
            ' Commit is forwarded, so whether the document is saved now is left to the callee.
            InsertEmployeeOfficialDocument(Document, Commit)
        End Sub

        Public Sub DeleteEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeOfficialDocument
            ' The document is found by the employee's keys plus DocumentTypeCode, so each employee
            ' is looked up by one document per type.
            DeleteEmployeeOfficialDocument(GetEmployeeOfficialDocument(ClusterCode, PropertyCode, EmployeeNumber, DocumentTypeCode), Commit)
        End Sub

        ''' <summary>The dependant's document of the view, with its pages, for the employee and dependant of the keys.</summary>
        Public Sub InsertEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, Commit As Boolean) Implements IHR.InsertEmployeeDependantOfficialDocument
            ' Same shape as the employee document, with DependantNumber added to the document and
            ' to each page's keys.
            Dim Document As New Entities.EmployeeDependantOfficialDocument With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .DependantNumber = DependantNumber,
                .DocumentTypeCode = OfficalDocumentView.DocumentTypeCode, .DocumentNumber = OfficalDocumentView.DocumentNumber,
                .IssueDate = OfficalDocumentView.IssueDate, .IssuePlace = OfficalDocumentView.IssuePlace, .ExpiryDate = OfficalDocumentView.ExpiryDate}
            If OfficalDocumentView.AttachmentsView IsNot Nothing Then
                For Each AttachmentView In OfficalDocumentView.AttachmentsView
                    Document.EmployeeDependantOfficialDocumentAttachments.Add(New Entities.EmployeeDependantOfficialDocumentAttachment With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .DependantNumber = DependantNumber,
                        .DocumentTypeCode = OfficalDocumentView.DocumentTypeCode, .PageNumber = AttachmentView.PageNumber, .Attachment = AttachmentView.Attachment, .AttachmentType = AttachmentView.AttachmentType})
                Next
            End If
            ' Commit is forwarded to the entity overload unchanged.
            InsertEmployeeDependantOfficialDocument(Document, Commit)
        End Sub

        ''' <summary>The overtime sheet of the employee's pay month as PR (PR.LaborAndOvertimeSheets) gives it.</summary>
        Public Function GetOvertimeSheetViewByEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements IHR.GetOvertimeSheetViewByEmployee
            ' A new PR instance is built over this instance's DataContext, so it reads through the
            ' same context, including changes not yet saved.
            Return New PR.PR(DataContext).GetOvertimeSheetViewByEmployee(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        End Function

    End Class
End Namespace
