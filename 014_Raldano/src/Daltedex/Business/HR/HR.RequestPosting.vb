' Posts approved HR workflow requests into employee records and checks employee field updates
' before they are saved. Each posting path builds entity records (employee state, tickets or
' vacations) and inserts them. PostWFRequest then marks the request Approved, records a Posted
' event and notifications through the ST manager, and updates the request row. The new-hire and
' vacation paths call PostWFRequest with Commit False; the new-hire path then saves everything
' itself with SaveChanges(True). All repositories are built on the DataContext inherited from
' BusinessManagerBase, so pending changes from these steps share one context.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.SystemViews
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.HR
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence
Imports System.Comparers
Imports System.Transactions
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Daltedex.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

        ''' <summary>
        ''' The LoginEmployee parameters are not read here. Commit is passed to both the
        ''' event/notification step and the Update call, so a caller using False can batch these
        ''' writes with its own changes.
        ''' </summary>
        Public Sub PostWFRequest(ClusterCode As String, PropertyCode As String, WFRequestID As Integer, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean) Implements IHR.PostWFRequest
            Dim rSt = New WFRequestPrst(DataContext)
            ' SingleOrDefault gives Nothing when no request matches the cluster, property and ID
            ' key, and throws if more than one row matches.
            Dim iRequest = rSt.GetAll().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode AndAlso R.RequestID = WFRequestID).SingleOrDefault
            iRequest.RequestStateCode = WFRequestStateCode.Approved
            ' The state is set to Approved on the entity before this call, so the event and
            ' notification logic sees the request in its final state before it is saved.
            GetST().PopulateWFRequestEventAndEmployeeNotifications(iRequest, Nothing, TKTransactionTypeCode.WFRequestReview, WFRequestEventCode.Posted, WFRequestStateCode.Approved, Nothing, Commit)
            rSt.Update(iRequest, Commit)
        End Sub

        ''' <summary>
        ''' Sets the new hire's state to "C" and posts the request, then calls SaveChanges once at
        ''' the end. Because of this order, the employee update and the request update are saved
        ''' together.
        ''' </summary>
        Public Sub PostNewHireRequest(ClusterCode As String, PropertyCode As String, WFRequestID As Integer, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements IHR.PostNewHireRequest
            Dim iRequest As WFRequest = GetWFRequest(ClusterCode, PropertyCode, WFRequestID)
            ' The employee is found by the EmployeeNumber stored on the request, not by a separate
            ' parameter.
            Dim iEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, iRequest.EmployeeNumber)
            If iEmployee Is Nothing Then Throw New EmployeeNotExistsException()
            iEmployee.EmployeeStateCode = "C"
            UpdateEmployeePersonalInfo(iEmployee, False)
            ' Commit:=False leaves the request update pending, so the SaveChanges call below
            ' persists it together with the employee change.
            PostWFRequest(ClusterCode, PropertyCode, WFRequestID, LoginEmployeePropertyCode, LoginEmployeeNumber, Commit:=False)
            SaveChanges(True)
        End Sub

        ''' <summary>
        ''' Throws EmployeeNotEntitledForTicketException, carrying the employee number, when the
        ''' employee's TicketEntitlement flag is False.
        ''' </summary>
        Private Sub ValidatePostTicketRequest(ClusterCode As String, PropertyCode As String, EmployeeNumber As String)
            Dim iEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Not iEmployee.TicketEntitlement Then Throw New EmployeeNotEntitledForTicketException(EmployeeNumber)
        End Sub

        ''' <summary>
        ''' Records a ticket usage as a debit EmployeeTicket tied to the workflow request. The cost
        ''' comes from the employee's ticket cost for the given class, sector, age group and count.
        ''' </summary>
        Private Sub PostTicketRequest(
            ClusterCode As String,
            PropertyCode As String,
            EmployeeNumber As String,
            AgeGroupCode As String,
            TicketDate As Date,
            TicketClassCode As String,
            TicketSectorCode As String,
            Count As Decimal,
            RequestID As Integer,
            Description As String,
            UserID As Integer,
            Commit As Boolean
            )
            Dim iTicketCost As Decimal? = GetEmployeeTicketCost(ClusterCode, PropertyCode, EmployeeNumber, TicketClassCode, TicketSectorCode, AgeGroupCode, Count)
            Dim iEmployeeTicket As EmployeeTicket
            ' A missing cost means no cost is set up for this class and sector. The class and
            ' sector entities are loaded only to put their readable names into the exception
            ' message.
            If iTicketCost Is Nothing Then
                Dim iTicketClass As TicketClass = GetST().GetTicketClass(ClusterCode, PropertyCode, TicketClassCode)
                Dim iTicketSector As TicketSector = GetST().GetTicketSector(ClusterCode, PropertyCode, TicketSectorCode)
                Throw New TheirIsNoTicketCostForThisTicketClassAndTicketSector(iTicketClass.ClassName, iTicketSector.SectorName)
            End If
            ' Count and cost are always stored as negative values, whatever sign the caller uses.
            ' For example, Count 2 or -2 gives TicketCount -2, and a cost of 1500 gives TicketCost
            ' -1500. Credit is False and AdjustmentFlag is "N".
            iEmployeeTicket = New EmployeeTicket With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .AgeGroupCode = AgeGroupCode,
                .TicketDate = TicketDate,
                .AdjustmentFlag = "N",
                .Credit = False,
                .TicketCount = -1 * Math.Abs(Count),
                .TicketCost = -1 * Math.Abs(iTicketCost.Value),
                .AddedBySystem = False,
                .TicketDescription = Description,
                .WFRequestID = RequestID
            }
            InsertEmployeeTicket(iEmployeeTicket, UserID, True, Commit)
        End Sub

        ''' <summary>
        ''' Breaks one vacation into the pieces returned by a split view and inserts each piece as
        ''' its own EmployeeVacation linked to the workflow request. The passed vacation supplies
        ''' the overall range, the AdjustmentFlag and the Credit setting.
        ''' </summary>
        Private Sub SplitEmployeeVacationBeforePosting(
            EmployeeVacation As EmployeeVacation,
            WFrequestID As Integer,
            Description As String,
            UserID As Integer,
            PrepaymentVacation As Boolean
            )
            Dim iEmployeeVacation As EmployeeVacation
            Dim iEmplolyee As Employee
            ' This variable has no declared type, so it is Object. Member access on the loop items
            ' below is resolved at run time.
            Dim iSplittedVacations
            If PrepaymentVacation Then
                iSplittedVacations = GetSplittedEmployeePrepaymentVacationsView(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, False, False, Description)
            Else
                iSplittedVacations = GetSplittedEmployeeVacationsView(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, False, False)
            End If
            For Each iVacation In iSplittedVacations
                iEmployeeVacation = New EmployeeVacation With {
                    .ClusterCode = iVacation.ClusterCode,
                    .PropertyCode = iVacation.PropertyCode,
                    .EmployeeNumber = iVacation.EmployeeNumber,
                    .WFRequestID = WFrequestID,
                    .AdjustmentFlag = EmployeeVacation.AdjustmentFlag,
                    .StartDate = iVacation.StartDate,
                    .EndDate = CType(iVacation.EndDate, Date?),
                    .Credit = If(PrepaymentVacation, False, EmployeeVacation.Credit)
                }
                ' Debit pieces get their day count from GetEmployeeVacationDays for that piece's
                ' own dates and vacation type.
                If Not iEmployeeVacation.Credit Then
                    iEmployeeVacation.VacationDays = GetEmployeeVacationDays(iVacation.ClusterCode, iVacation.PropertyCode, iVacation.EmployeeNumber, iVacation.VacationTypeCode, iVacation.StartDate, iVacation.EndDate, False)
                Else
                    ' The inclusive day count uses the StartDate and EndDate of the vacation
                    ' passed in. For example, the 1st to the 10th gives 10, and a credit factor of
                    ' 1.5 then gives 15 vacation days.
                    Dim iCount As Long = DateDiff(DateInterval.Day, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value) + 1
                    Dim iCreditFactor As Decimal? = GetST().GetVacationType(iVacation.ClusterCode, iVacation.PropertyCode, iVacation.VacationTypeCode).CreditFactor
                    iEmployeeVacation.VacationDays = iCount * iCreditFactor
                End If
                iEmployeeVacation.AddedBySystem = False
                iEmployeeVacation.AddedByTK = False
                iEmployeeVacation.DocumentNumber = Nothing
                iEmployeeVacation.TKPostingID = Nothing
                iEmployeeVacation.Posted = False
                iEmployeeVacation.VacationDescription = Description
                iEmployeeVacation.VacationTypeCode = iVacation.VacationTypeCode
                iEmplolyee = GetEmployee(iVacation.ClusterCode, iVacation.PropertyCode, iVacation.EmployeeNumber)
                ' The only difference between the two inserts is the second Boolean flag, which is
                ' True for prepayment vacations.
                If PrepaymentVacation Then
                    InsertEmployeeVacation(iEmplolyee, iEmployeeVacation, UserID, True, True, False)
                Else
                    InsertEmployeeVacation(iEmplolyee, iEmployeeVacation, UserID, False, True, False)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns Nothing when no request matches, and throws if the key matches more than one
        ''' request.
        ''' </summary>
        Private Function GetWFRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer) As WFRequest
            Dim rSt = New WFRequestPrst(DataContext)
            Dim iRequests = rSt.GetAll().Where(Function(Request) Request.ClusterCode = ClusterCode AndAlso Request.PropertyCode = PropertyCode AndAlso Request.RequestID = RequestID)
            Return iRequests.SingleOrDefault
        End Function

        ''' <summary>
        ''' Adds one EmployeeMovementAllowance per requested change to the movement's existing
        ''' collection, copying the current, new and change amounts. An empty list adds nothing.
        ''' </summary>
        Private Sub UpdateAllowancesListInStatusChangeRequest(
            ClusterCode As String,
            PropertyCode As String,
                                                             ByRef EmployeeMovement As EmployeeMovement,
                                                             AllowanceDetails As List(Of AllowanceChangeRequest)
                                                             )

            For Each iDetail In AllowanceDetails
                Dim iEmployeeMovementAllowance As New EmployeeMovementAllowance With {
                    .AllowanceCode = iDetail.AllowanceCode,
                    .ClusterCode = ClusterCode,
                    .NewAllowanceAmount = iDetail.NewAmount,
                    .OldAllowanceAmount = iDetail.CurrentAmount,
                    .AllowanceIncreaseAmount = iDetail.ChangeAmount,
                    .PropertyCode = PropertyCode
                }
                EmployeeMovement.EmployeeMovementAllowances.Add(iEmployeeMovementAllowance)
            Next
        End Sub

        ''' <summary>
        ''' Adds one dependant ticket entry per detail to the movement's collection, copying old and
        ''' new months-per-ticket. The employee number is taken from the movement itself.
        ''' </summary>
        Private Sub UpdateDependantTicketEntitlementListInStatusChangeRequest(
            ClusterCode As String,
            PropertyCode As String,
                                                             ByRef EmployeeMovement As EmployeeMovement,
                                                             TicketDetails As List(Of TicketChangeRequest)
                                                             )

            For Each iDetail In TicketDetails
                Dim iEmployeeMovementDependantTicketEntitlement As New EmployeeMovementDependantTicketEntitlement With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                    .NewMonthsPerTicketEntitlement = iDetail.MonthPerTicketNew,
                    .OldMonthsPerTicketEntitlement = iDetail.MonthPerTicketOld,
                    .DependantNumber = iDetail.DependantNumber
                }
                EmployeeMovement.EmployeeMovementDependantTicketEntitlements.Add(iEmployeeMovementDependantTicketEntitlement)
            Next
        End Sub

        Private Sub PostEmployeeVacationRequest(
            ClusterCode As String,
            PropertyCode As String,
            RequestID As Integer,
            EmployeeNumber As String,
            VacationRequest As VacationRequest,
            UserID As Integer,
            Commit As Boolean
            )
            ' Each detail line becomes its own vacation record. Its day count is computed from
            ' that line's type and dates.
            For Each iSubRequest In VacationRequest.VacationDetails
                Dim iVacation As EmployeeVacation
                iVacation = New EmployeeVacation
                iVacation.ClusterCode = ClusterCode
                iVacation.PropertyCode = PropertyCode
                iVacation.EmployeeNumber = EmployeeNumber
                iVacation.WFRequestID = RequestID
                iVacation.AdjustmentFlag = "N"
                iVacation.StartDate = iSubRequest.StartDate
                iVacation.EndDate = iSubRequest.EndDate
                iVacation.VacationDays = GetEmployeeVacationDays(ClusterCode, PropertyCode, EmployeeNumber, iSubRequest.VacationTypeCode, iSubRequest.StartDate, iSubRequest.EndDate, False)
                iVacation.Credit = False
                iVacation.AddedBySystem = False
                iVacation.AddedByTK = False
                iVacation.DocumentNumber = Nothing
                iVacation.TKPostingID = Nothing
                iVacation.Posted = False
                iVacation.VacationDescription = VacationRequest.Description
                iVacation.VacationTypeCode = iSubRequest.VacationTypeCode
                ' A vacation that crosses the cut-off period is not inserted as one record. It is
                ' passed as a template to SplitEmployeeVacationBeforePosting, which inserts
                ' per-piece records with their own day counts, so the VacationDays set above is
                ' not used on that path.
                If GetST().VacationViolatesCutOffPeriod(ClusterCode, PropertyCode, iSubRequest.StartDate, iSubRequest.EndDate) Then
                    SplitEmployeeVacationBeforePosting(iVacation, RequestID, VacationRequest.Description, UserID, False)
                Else
                    Dim iEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
                    InsertEmployeeVacation(iEmployee, iVacation, UserID, False, True, False)
                End If
            Next
            ' The posting user's default property and employee number are passed as the login
            ' identity for PostWFRequest.
            Dim iUser As User = GetST().GetUser(ClusterCode, UserID)
            ' Commit:=False here, so the request update stays pending in the shared DataContext
            ' until something else saves it.
            PostWFRequest(
                ClusterCode:=ClusterCode,
                PropertyCode:=PropertyCode,
                WFRequestID:=RequestID,
                LoginEmployeePropertyCode:=iUser.DefaultPropertyCode,
                LoginEmployeeNumber:=iUser.EmployeeNumber,
                Commit:=False)
        End Sub

        Private Sub ValidateUpdateEmployeeName(Employee As Employee)
            ' GetPropertyName reads the name from the lambda, so the exception names the actual
            ' property and follows a rename. Only EmployeeName1 and EmployeeName4 are required.
            If Employee.EmployeeName1 Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName1))
            If Employee.EmployeeName4 Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName4))
        End Sub

        Private Sub ValidateUpdateEmployeeMaritalState(Employee As Employee, UserID As Integer)
            ' The general HR transaction check runs before the required-field check, so its
            ' exceptions take priority.
            ValidateEmployeeHRTransaction(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, UserID)
            If Employee.MaritalStateCode Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.MaritalStateCode))
        End Sub

        Private Sub ValidateUpdateEmployeeNationality(EMployee As Employee)
        End Sub

        Private Sub ValidateUpdateEmployeeReligion(Employee As Employee, UserID As Integer)
            Dim iUserFlags As SystemViews.Rights.UserFlags = GetST().GetUserFlags(Employee.ClusterCode, Employee.PropertyCode, UserID)
            Dim iProperty As [Property] = GetST().GetProperty(Employee.ClusterCode, Employee.PropertyCode)
            Dim iPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)
            ' A property-level HR block is ignored for users with the CanBlockHumanResources flag.
            ' The VB And evaluates both sides.
            If iProperty.HRBlocked And Not iUserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException
            ' The employee-level block is checked for the current payroll month only. It comes
            ' before the ReligionCode required check, so a blocked employee fails here first.
            If IsEmployeeBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, iPayrollMonth.PayMonth) Then Throw New EmployeeIsBlockedException
            If Employee.ReligionCode Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.ReligionCode))
        End Sub

        Private Sub ValidateUpdateEmployeeBlood(Employee As Employee)
        End Sub

    End Class

End Namespace
