Imports Raldano.Bayan.Entities
Imports HREvent = Raldano.Bayan.Entities.Extensions.Views.HR.[Event].[Event]
Imports HREventRule = Raldano.Bayan.Entities.Extensions.Views.HR.[Event].EventRule
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Event types that the document expiry events are split by (EventRule.EventTypeID).
    ''' </summary>
    Namespace _Event

        Public NotInheritable Class Occurrence

            Private Sub New()
            End Sub

            Public Enum Type As Integer
                EmployeeDocumentExpiry = 1
                DependantDocumentExpiry = 2
            End Enum

        End Class

    End Namespace

    ''' <summary>
    ''' Private helpers of HR that build the possible events (GetPossibleEvents) of the social
    ''' security, age and pre-employment checklist rules, and that find who is notified of an event
    ''' by one notification rule.
    ''' </summary>
    Partial Public Class HR

#Region "Social security not deducted"

        ''' <summary>
        ''' The employees of the last closed payroll month (the first payroll month when none has
        ''' closed) whose payroll has no social security deduction; PayMonth gets that month.
        ''' </summary>
        Private Function GetEmployeeMainDetailsViewForSocialSecurityNotDeducted(STManager As Interfaces.ST.IST, ClusterCode As String, PropertyCode As String, ByRef PayMonth As String) As List(Of MainDetails)

            ' With no "SSD" significant deduction set up for the property, no one can be flagged.
            Dim PropertySignificantDeduction As PropertySignificantDeduction = STManager.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD")
            If PropertySignificantDeduction Is Nothing Then Return New List(Of MainDetails)

            Dim DeductionCode As String = PropertySignificantDeduction.DeductionCode

            Dim PayrollMonth = GetLastClosedPayrollMonth(ClusterCode, PropertyCode)
            If PayrollMonth Is Nothing Then PayrollMonth = STManager.GetFirstPayrollMonth(ClusterCode, PropertyCode)
            If PayrollMonth Is Nothing Then Return New List(Of MainDetails)
            PayMonth = PayrollMonth.PayMonth

            Dim MP = From MP1 In STManager.GetMonthlyPayrolls(ClusterCode, PropertyCode, PayrollMonth.PayMonth)
                     Where Not MP1.MonthlyPayrollDeductions.Any(Function(x) x.DeductionCode = DeductionCode)

            Return (From MP1 In MP Select New MainDetails With {
                        .ClusterCode = MP1.ClusterCode,
                        .PropertyCode = MP1.PropertyCode,
                        .EmployeeNumber = MP1.EmployeeNumber,
                        .GenderCode = MP1.Employee.GenderCode}).ToList()

        End Function

        ''' <summary>
        ''' One event per rule and employee without a social security deduction; the employees come
        ''' from the first rule's cluster and property.
        ''' </summary>
        Private Function GetPossibleSocialSecurityNotDeductedEvents(EventRulesView As List(Of HREventRule), STManager As Interfaces.ST.IST) As List(Of HREvent)

            Dim EventsView As New List(Of HREvent)
            Dim PayMonth As String = Nothing

            Dim Employees As List(Of MainDetails) = GetEmployeeMainDetailsViewForSocialSecurityNotDeducted(STManager, EventRulesView.First.ClusterCode, EventRulesView.First.PropertyCode, PayMonth)

            If Employees.Count > 0 Then
                For Each EventRuleView As HREventRule In EventRulesView
                    EventsView.AddRange(GetPossibleSocialSecurityNotDeductedEventsByRule(EventRuleView, Employees, PayMonth))
                Next
            End If

            Return EventsView

        End Function

        Private Function GetPossibleSocialSecurityNotDeductedEventsByRule(EventRuleView As HREventRule, Employees As List(Of MainDetails), PayMonth As String) As List(Of HREvent)

            Dim EventsView As New List(Of HREvent)

            For Each Employee In Employees
                EventsView.Add(New HREvent With {
                    .ClusterCode = EventRuleView.ClusterCode,
                    .PropertyCode = EventRuleView.PropertyCode,
                    .EventTypeID = EventRuleView.EventTypeID,
                    .ReminderInterval = EventRuleView.ReminderInterval,
                    .RuleID = EventRuleView.RuleID,
                    .EmployeeNumber = Employee.EmployeeNumber})
            Next

            Return EventsView

        End Function

#End Region

#Region "Age"

        ''' <summary>
        ''' Employee age events for the rules that name no dependant type or relation, dependant age
        ''' events for the rules that name one.
        ''' </summary>
        Private Function GetPossibleAgeEvents(EventRulesView As List(Of HREventRule), Employees As List(Of MainDetails)) As List(Of HREvent)

            Dim EventsView As New List(Of HREvent)

            Dim EventRules = EventRulesView.Where(Function(R) String.IsNullOrEmpty(R.DependantTypeCode) AndAlso String.IsNullOrEmpty(R.DependantRelationCode)).ToList
            If EventRules.Count > 0 Then
                For Each EventRuleView In EventRules
                    EventsView.AddRange(GetPossibleEmployeeAgeEventsByRule(EventRuleView, Employees))
                Next
            End If

            EventRules = EventRulesView.Where(Function(R) Not String.IsNullOrEmpty(R.DependantTypeCode) OrElse Not String.IsNullOrEmpty(R.DependantRelationCode)).ToList
            If EventRules.Count > 0 Then
                EventsView.AddRange(GetPossibleDependantAgeEvents(EventRules))
            End If

            Return EventsView

        End Function

        ''' <summary>
        ''' The employees who reach the rule's age from today to today plus the rule's event days,
        ''' both inclusive; a rule with a gender code applies to that gender only.
        ''' </summary>
        Private Function GetPossibleEmployeeAgeEventsByRule(EventRuleView As HREventRule, Employees As List(Of MainDetails)) As List(Of HREvent)

            Dim EventsView As New List(Of HREvent)
            Dim ExpirationDate As Date = Today.AddDays(EventRuleView.EventDays.GetValueOrDefault)
            Dim Age_Date As Date

            ' A zero or missing age turns the rule off.
            If EventRuleView.Age.GetValueOrDefault <= 0 Then Return EventsView

            For Each Employee As MainDetails In Employees

                If Not String.IsNullOrEmpty(EventRuleView.GenderCode) AndAlso Employee.GenderCode <> EventRuleView.GenderCode Then Continue For
                Age_Date = Employee.BirthDate.AddYears(EventRuleView.Age.Value)

                If Age_Date < Today Then Continue For
                If Age_Date > ExpirationDate Then Continue For

                EventsView.Add(New HREvent With {
                    .ClusterCode = EventRuleView.ClusterCode,
                    .PropertyCode = EventRuleView.PropertyCode,
                    .EventTypeID = EventRuleView.EventTypeID,
                    .ReminderInterval = EventRuleView.ReminderInterval,
                    .RuleID = EventRuleView.RuleID,
                    .EmployeeNumber = Employee.EmployeeNumber,
                    .ExpiryDate = Age_Date,
                    .EventDetails = GetEventDetails({"EventDate", "Age"}, {Age_Date.ToString("dd/MM/yyyy"), EventRuleView.Age.ToString})})
            Next

            Return EventsView

        End Function

        ''' <summary>
        ''' The dependants are read once, for the first rule's cluster and property.
        ''' </summary>
        Private Function GetPossibleDependantAgeEvents(EventRulesView As List(Of HREventRule)) As List(Of HREvent)

            Dim EventsView As New List(Of HREvent)
            Dim Dependants As List(Of DependantMainDetails) = GetEmployeeDependantMainDetailsViewByPropertyCode(EventRulesView.First.ClusterCode, EventRulesView.First.PropertyCode)

            For Each EventRuleView In EventRulesView
                Dim Rule As HREventRule = EventRuleView
                ' A rule's dependant type, when set, limits it to the dependants of that type.
                EventsView.AddRange(GetPossibleDependantAgeEventsByRule(Rule, Dependants.Where(Function(D) String.IsNullOrEmpty(Rule.DependantTypeCode) OrElse D.DependantTypeCode = Rule.DependantTypeCode).ToList))
            Next

            Return EventsView

        End Function

        Private Function GetPossibleDependantAgeEventsByRule(EventRuleView As HREventRule, Dependants As List(Of DependantMainDetails)) As List(Of HREvent)

            Dim EventsView As New List(Of HREvent)
            Dim ExpirationDate As Date = Today.AddDays(EventRuleView.EventDays.GetValueOrDefault)
            Dim Age_Date As Date

            If EventRuleView.Age.GetValueOrDefault <= 0 Then Return EventsView

            For Each Dependant As DependantMainDetails In Dependants

                Age_Date = Dependant.BirthDate.AddYears(EventRuleView.Age.Value)

                If Age_Date < Today Then Continue For
                If Age_Date > ExpirationDate Then Continue For

                EventsView.Add(New HREvent With {
                    .ClusterCode = EventRuleView.ClusterCode,
                    .PropertyCode = EventRuleView.PropertyCode,
                    .EventTypeID = EventRuleView.EventTypeID,
                    .ReminderInterval = EventRuleView.ReminderInterval,
                    .RuleID = EventRuleView.RuleID,
                    .EmployeeNumber = Dependant.EmployeeNumber,
                    .DependantNumber = Dependant.DependatNumber,
                    .ExpiryDate = Age_Date,
                    .EventDetails = GetEventDetails({"EventDate", "Age"}, {Age_Date.ToString("dd/MM/yyyy"), EventRuleView.Age.ToString})})
            Next

            Return EventsView

        End Function

#End Region

#Region "Pre-employment checklist"

        ''' <summary>
        ''' The unticked checklist items of the non archived employees of a property, limited to the
        ''' given checklist item codes; one row per employee and item.
        ''' </summary>
        Private Function GetMissingPreEmploymentChecklist(ClusterCode As String, PropertyCode As String, CheckListCodeList As List(Of Integer)) As List(Of EmployeeCheckList)
            Dim EmployementCheckList = (New Persistence.DBContext.EmployeeCheckListPrst(DataContext)).GetAll
            Return (From E In GetEmployees(ClusterCode, PropertyCode, False)
                    Join E2 In EmployementCheckList
                        On E.ClusterCode Equals E2.ClusterCode _
                        And E.PropertyCode Equals E2.PropertyCode _
                        And E.EmployeeNumber Equals E2.EmployeeNumber
                    Where E.ClusterCode = ClusterCode _
                        And E.PropertyCode = PropertyCode _
                        And Not E2.Checked _
                        And CheckListCodeList.Contains(E2.CLCode)
                    Select E2).ToList
        End Function

        ''' <summary>
        ''' One event per rule and employee with the rule's checklist item unticked; the checklist is
        ''' read once, for the first rule's cluster and property.
        ''' </summary>
        Private Function GetPreEmploymentChecklistEvents(EventRulesView As List(Of HREventRule)) As List(Of HREvent)
            Dim EventsList As New List(Of HREvent)
            Dim Codes = EventRulesView.Where(Function(R) R.EmploymentCheckListItemCode.HasValue).Select(Function(R) R.EmploymentCheckListItemCode.Value).ToList
            Dim ListChecklist As List(Of EmployeeCheckList) = GetMissingPreEmploymentChecklist(EventRulesView.First.ClusterCode, EventRulesView.First.PropertyCode, Codes)

            If ListChecklist.Count > 0 Then
                For Each EventRules In EventRulesView
                    Dim EventRuleObject As HREventRule = EventRules
                    Dim Checklist As List(Of EmployeeCheckList) = ListChecklist.Where(Function(C) EventRuleObject.EmploymentCheckListItemCode.HasValue AndAlso C.CLCode = EventRuleObject.EmploymentCheckListItemCode.Value).ToList
                    If Checklist.Count > 0 Then
                        EventsList.AddRange(GetPossibleMissingPreEmploymentChecklistByRule(EventRules, Checklist))
                    End If
                Next
            End If

            Return EventsList
        End Function

        Private Function GetPossibleMissingPreEmploymentChecklistByRule(EventRule As HREventRule, Employees As List(Of EmployeeCheckList)) As List(Of HREvent)
            Dim EventList As New List(Of HREvent)
            For Each E As EmployeeCheckList In Employees
                EventList.Add(New HREvent With {
                                     .ClusterCode = EventRule.ClusterCode,
                                     .PropertyCode = EventRule.PropertyCode,
                                     .EventTypeID = EventRule.EventTypeID,
                                     .ReminderInterval = EventRule.ReminderInterval,
                                     .RuleID = EventRule.RuleID,
                                     .EmployeeNumber = E.EmployeeNumber
                                 })
            Next
            Return EventList
        End Function

#End Region

#Region "Notification recipients"

        ''' <summary>
        ''' The notifications of one event for the recipients of one notification rule: the event's
        ''' employee when the rule is marked IsEmployee; the employees he reports to, up the rule's
        ''' recursive levels; and the employees of the rule's recipient property that meet all of the
        ''' rule's recipient criteria that are set (unit or unit collection, with their sub-units;
        ''' occupation or occupation collection; role or role collection). Each recipient is
        ''' notified from the rule's notification days before the event's expiry date (today when
        ''' either is missing).
        ''' </summary>
        Private Function GetNotificationRecipientsByRule(Employees As List(Of Employee), EmployeesRoles As List(Of EmployeeRole), AdminUnitsWithParents As List(Of AdminUnit), Rule As EventRuleNotification, SystemCollectionAdminUnits As List(Of SystemCollectionAdminUnit), SystemCollectionOccupations As List(Of SystemCollectionOccupation), SystemCollectionRoles As List(Of SystemCollectionRole), NewEvent As HREvent) As List(Of EmployeeNotification)

            Dim Recipients As New List(Of Employee)

            Dim EventEmployee As Employee = Employees.FirstOrDefault(Function(E) E.ClusterCode = NewEvent.ClusterCode AndAlso E.PropertyCode = NewEvent.PropertyCode AndAlso E.EmployeeNumber = NewEvent.EmployeeNumber)

            If EventEmployee IsNot Nothing Then
                If Rule.IsEmployee Then Recipients.Add(EventEmployee)

                Dim Level As New List(Of Employee) From {EventEmployee}
                For i As Integer = 1 To Rule.RecursiveLevel.GetValueOrDefault
                    Level = GetEmployeesReportingTo(Level)
                    If Level.Count = 0 Then Exit For
                    Recipients.AddRange(Level)
                Next
            End If

            Dim HasCriteria As Boolean = Rule.RecipientUnitID.HasValue OrElse Rule.RecipientUnitCollectionID.HasValue OrElse
                                         Not String.IsNullOrEmpty(Rule.RecipientOccupationCode) OrElse Rule.RecipientOccupationCollectionID.HasValue OrElse
                                         Rule.RecipientRoleID.HasValue OrElse Rule.RecipientRoleCollectionID.HasValue

            If HasCriteria Then
                Dim Candidates As IEnumerable(Of Employee) = Employees.Where(Function(E) E.PropertyCode = Rule.RecipientPropertyCode)

                Dim UnitIDs As New List(Of Integer)
                If Rule.RecipientUnitID.HasValue Then UnitIDs.Add(Rule.RecipientUnitID.Value)
                UnitIDs.AddRange(SystemCollectionAdminUnits.Where(Function(U) U.PropertyCode = Rule.RecipientPropertyCode).Select(Function(U) U.UnitID))
                If Rule.RecipientUnitID.HasValue OrElse Rule.RecipientUnitCollectionID.HasValue Then
                    Dim Units = GetUnitsWithChildren(AdminUnitsWithParents.Where(Function(U) U.PropertyCode = Rule.RecipientPropertyCode).ToList, UnitIDs)
                    Candidates = Candidates.Where(Function(E) E.UnitID.HasValue AndAlso Units.Contains(E.UnitID.Value))
                End If

                If Not String.IsNullOrEmpty(Rule.RecipientOccupationCode) OrElse Rule.RecipientOccupationCollectionID.HasValue Then
                    Dim Occupations As New List(Of String)
                    If Not String.IsNullOrEmpty(Rule.RecipientOccupationCode) Then Occupations.Add(Rule.RecipientOccupationCode)
                    Occupations.AddRange(SystemCollectionOccupations.Select(Function(O) O.OccupationCode))
                    Candidates = Candidates.Where(Function(E) Occupations.Contains(E.OccupationCode))
                End If

                If Rule.RecipientRoleID.HasValue OrElse Rule.RecipientRoleCollectionID.HasValue Then
                    Dim Roles As New List(Of Integer)
                    If Rule.RecipientRoleID.HasValue Then Roles.Add(Rule.RecipientRoleID.Value)
                    Roles.AddRange(SystemCollectionRoles.Select(Function(R) R.RoleID))
                    Dim RoleHolders = EmployeesRoles.Where(Function(R) Roles.Contains(R.RoleID)).ToList
                    Candidates = Candidates.Where(Function(E) RoleHolders.Any(Function(R) R.EmployeePropertyCode = E.PropertyCode AndAlso R.EmployeeNumber = E.EmployeeNumber))
                End If

                Recipients.AddRange(Candidates)
            End If

            Dim StartDate As Date = Today
            If NewEvent.ExpiryDate.HasValue AndAlso Rule.NotificationDays.HasValue Then StartDate = NewEvent.ExpiryDate.Value.AddDays(-Rule.NotificationDays.Value)

            Dim Notifications As New List(Of EmployeeNotification)
            For Each Recipient In Recipients
                Notifications.AddRange(CreateEmployeeNotification(Recipient, NewEvent, StartDate))
            Next
            Return Notifications

        End Function

        ''' <summary>
        ''' The given units and all the units under them.
        ''' </summary>
        Private Shared Function GetUnitsWithChildren(AdminUnits As List(Of AdminUnit), UnitIDs As List(Of Integer)) As List(Of Integer)
            Dim Result As New List(Of Integer)(UnitIDs.Distinct)
            Dim Index As Integer = 0
            While Index < Result.Count
                Dim ParentID As Integer = Result(Index)
                For Each Child In AdminUnits.Where(Function(U) U.ParentUnitID.HasValue AndAlso U.ParentUnitID.Value = ParentID)
                    If Not Result.Contains(Child.UnitID) Then Result.Add(Child.UnitID)
                Next
                Index += 1
            End While
            Return Result
        End Function

#End Region

    End Class

End Namespace
