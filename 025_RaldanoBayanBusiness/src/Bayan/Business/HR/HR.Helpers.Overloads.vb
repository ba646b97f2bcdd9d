Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' The forms of HR operations that 014's HR files call and that only exist there
    ''' in another form: official documents with a Commit flag, a dependant's document from its
    ''' profile view, a personal information request's document, a suspension by entity, movement
    ''' allowances as a set, and the actual vacation days from the month-days settings.
    ''' </summary>
    Partial Public Class HR

#Region "Official documents"

        Public Sub InsertEmployeeOfficialDocument(ByRef pmEmployeeOfficialDocument As EmployeeOfficialDocument, Commit As Boolean)
            ValidateEmployeeOfficialDocument(Constants.TransTypeEnum.Insert, pmEmployeeOfficialDocument)
            Dim D As New EmployeeOfficialDocumentPrst(DataContext)
            D.Insert(pmEmployeeOfficialDocument, Commit)
        End Sub

        ''' <summary>
        ''' Updates the employee's document of the request's type with the request's values, or adds
        ''' it when he has none of that type.
        ''' </summary>
        Public Sub UpdateEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, Employee As Employee, OfficialDocument As OfficialDocuments, Commit As Boolean)
            Dim DocumentTypeCode As Integer = CInt(OfficialDocument.DocumentTypeCode)
            Dim Document As EmployeeOfficialDocument = GetEmployeeOfficialDocuments(ClusterCode, PropertyCode, Employee.EmployeeNumber).FirstOrDefault(Function(D) D.DocumentTypeCode = DocumentTypeCode)

            If Document Is Nothing Then
                Document = New EmployeeOfficialDocument With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeNumber = Employee.EmployeeNumber,
                    .DocumentTypeCode = DocumentTypeCode,
                    .DocumentNumber = OfficialDocument.DocumentNumber,
                    .IssueDate = OfficialDocument.IssueDate,
                    .IssuePlace = OfficialDocument.IssuePlace,
                    .ExpiryDate = OfficialDocument.ExpiryDate}
                InsertEmployeeOfficialDocument(Document, Commit)
            Else
                Document.DocumentNumber = OfficialDocument.DocumentNumber
                Document.IssueDate = OfficialDocument.IssueDate
                Document.IssuePlace = OfficialDocument.IssuePlace
                Document.ExpiryDate = OfficialDocument.ExpiryDate
                ValidateEmployeeOfficialDocument(Constants.TransTypeEnum.Update, Document)
                Dim D As New EmployeeOfficialDocumentPrst(DataContext)
                D.Update(Document, Commit)
            End If
        End Sub

        Public Sub InsertEmployeeDependantOfficialDocument(ByRef pmEmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument, Commit As Boolean)
            ValidateEmployeeDependantOfficialDocument(Constants.TransTypeEnum.Insert, pmEmployeeDependantOfficialDocument)
            Dim D As New EmployeeDependantOfficialDocumentPrst(DataContext)
            D.Insert(pmEmployeeDependantOfficialDocument, Commit)
        End Sub

        ''' <summary>
        ''' Adds a dependant's document, with its pages, from the document's profile view.
        ''' </summary>
        Public Sub InsertEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, OfficalDocumentView As OfficialDocument, Commit As Boolean)
            Dim Document As New EmployeeDependantOfficialDocument With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .DependantNumber = DependantNumber,
                .DocumentTypeCode = OfficalDocumentView.DocumentTypeCode,
                .DocumentNumber = OfficalDocumentView.DocumentNumber,
                .IssueDate = OfficalDocumentView.IssueDate,
                .IssuePlace = OfficalDocumentView.IssuePlace,
                .ExpiryDate = OfficalDocumentView.ExpiryDate}

            If OfficalDocumentView.AttachmentsView IsNot Nothing Then
                For Each AttachmentView As OfficialDocumentAttachment In OfficalDocumentView.AttachmentsView
                    Document.EmployeeDependantOfficialDocumentAttachments.Add(New EmployeeDependantOfficialDocumentAttachment With {
                        .ClusterCode = ClusterCode,
                        .PropertyCode = PropertyCode,
                        .EmployeeNumber = EmployeeNumber,
                        .DependantNumber = DependantNumber,
                        .DocumentTypeCode = OfficalDocumentView.DocumentTypeCode,
                        .PageNumber = AttachmentView.PageNumber,
                        .Attachment = AttachmentView.Attachment,
                        .AttachmentType = AttachmentView.AttachmentType})
                Next
            End If

            InsertEmployeeDependantOfficialDocument(Document, Commit)
        End Sub

        Public Sub DeleteEmployeeDependantOfficialDocument(ByRef Document As EmployeeDependantOfficialDocument, Commit As Boolean)
            Dim D As New EmployeeDependantOfficialDocumentPrst(DataContext)
            D.Delete(Document, Commit)
        End Sub

#End Region

#Region "Suspensions"

        ''' <summary>
        ''' A suspension that starts before the current payroll month belongs to a closed month and
        ''' stays; the property's HR block and the employee's block apply as on insert and update.
        ''' </summary>
        Private Sub DeleteEmployeeSuspension(Suspension As EmployeeSuspension, UserID As Integer)
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Suspension.ClusterCode, Suspension.PropertyCode)
            Dim Property_ As [Property] = GetST().GetProperty(Suspension.ClusterCode, Suspension.PropertyCode)
            Dim UserFlags_ As SystemViews.Rights.UserFlags = GetST().GetUserFlags(Suspension.ClusterCode, Suspension.PropertyCode, UserID)

            If Property_.HRBlocked And Not UserFlags_.CanBlockHumanResources Then
                Throw New HumanResourcesIsBlockedException()
            ElseIf IsEmployeeBlocked(Suspension.ClusterCode, Suspension.PropertyCode, Suspension.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
                Throw New EmployeeIsBlockedException()
            ElseIf Suspension.StartDate < CurrentPayrollMonth.FirstDate Then
                Throw New EmployeeSuspensionStartDateInClosedMonthException()
            End If

            Dim Persistence As New EmployeeSuspensionPrst(DataContext)
            Persistence.Delete(Suspension, True)
        End Sub

#End Region

#Region "Movement allowances"

        ''' <summary>
        ''' Each allowance change of a movement: its required fields, its start date against the
        ''' employee and the current payroll month, then its amounts.
        ''' </summary>
        Private Sub ValidateEmployeeMovementAllowance(Employee As Employee, EmployeeMovementAllowances As ICollection(Of EmployeeMovementAllowance), CurrentPayrollMonth As PayrollMonth)
            If EmployeeMovementAllowances Is Nothing Then Return
            For Each EmployeeMovementAllowance In EmployeeMovementAllowances
                ValidateRequiredField(EmployeeMovementAllowance)
                ValidateEmployeeMovementStartDate(Employee, EmployeeMovementAllowance.StartDate, CurrentPayrollMonth, Nothing)
                ValidateEmployeeMovementAllowance(EmployeeMovementAllowance)
            Next
        End Sub

#End Region

#Region "Vacations"

        ''' <summary>
        ''' The days a vacation charges, with the given month-days mode and off-days setting; the
        ''' salary overpayment adjustment is the property's.
        ''' </summary>
        Public Function GetActualVacationDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As Date, EndDate As Date, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Decimal
            Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim MainSetup = GetST.GetMainSetup(ClusterCode, PropertyCode)
            Return GetActualVacationDays(GetST(), GetTK(), Employee, VacationTypeCode, StartDate, EndDate, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, MainSetup.AdjustForSalaryOverpayment)
        End Function

#End Region

    End Class

End Namespace
