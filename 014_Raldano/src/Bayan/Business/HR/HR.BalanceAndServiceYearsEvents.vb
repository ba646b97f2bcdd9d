' Builds candidate HR events from event rules in two ways. The first covers employees whose
' current vacation balance is zero or below for a rule's vacation type. The second covers
' employees whose service-year anniversary for a rule falls between today and the rule's
' look-ahead window. Balance profiles are loaded once for all rules and then matched rule by rule.
' Service-year rules are checked against an employee list passed in by the caller. Every event
' copies cluster, property, event type and reminder interval from the rule that produced it.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Internal Methods"
#Region "Validations"
#End Region

#Region "Actions"
#End Region

#Region "Setup"
#End Region
#End Region

#Region "Private Methods"
#Region "Events"
#Region "Preperation Events"
    ''' <summary>
    ''' Flattens the vacation balances of every employee that GetEmployees returns for the cluster
    ''' and property. It keeps only rows whose current balance is zero or negative and whose
    ''' vacation type is in the given list. For example, a balance of 0 or -2.5 is kept and a
    ''' balance of 3 is not. Only the key fields are copied into new view objects.
    ''' </summary>
    Private Function PrepareBalanceExceedingEntitlementEmployeeProfiles(
                                                        ClusterCode As String,
                                                        PropertyCode As String,
                                                        VacationTypeList As List(Of String)) As List(Of Entities.Extensions.Views.HR.Event.EmployeeVacationBalance)
        Dim vacationstateList As New List(Of Entities.Extensions.Views.HR.Event.EmployeeVacationBalance)
        Dim EmployeesView = GetEmployees(ClusterCode, PropertyCode, False)
        Dim vacationBalances =
                    (From E In EmployeesView.SelectMany(Function(x) x.EmployeeVacationBalances)
                     Where ((E.CurrentBalance <= Decimal.Zero And VacationTypeList.Contains(E.VacationTypeCode)))
                     Select New Entities.Extensions.Views.HR.Event.EmployeeVacationBalance With
                            {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                             .VacationTypeCode = E.VacationTypeCode}).ToList

        vacationstateList.AddRange(vacationBalances)

        Return vacationstateList
    End Function

    Private Function GetPossibleBalanceExceedingEntitlementEvents(EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule)) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim Events As New List(Of Entities.Extensions.Views.HR.Event.Event)
        ' The balance set is loaded for the first rule's cluster and property only, and every rule
        ' is matched against it. The distinct vacation types of all rules narrow the query. An
        ' empty rule list makes First throw.
        Dim EmployeeVacationBalancesView = PrepareBalanceExceedingEntitlementEmployeeProfiles(EventRulesView.First.ClusterCode,
                                                                                              EventRulesView.First.PropertyCode,
                                                                                              (From EventRuleView In EventRulesView
                                                                                               Select EventRuleView.VacationTypeCode).Distinct.ToList)
        ' Each rule appends its own events, so an employee matched by two rules gets two events.
        For Each EventRuleView In EventRulesView
            Events.AddRange(GetPossibleBalanceExceedingEntitlementEventsByRule(EventRuleView,
                                                                               EmployeeVacationBalancesView))
        Next
        Return Events
    End Function
    Private Function GetPossibleBalanceExceedingEntitlementEventsByRule(EventRule As Entities.Extensions.Views.HR.Event.EventRule,
                                                                        EmployeeVacationBalancesView As List(Of Entities.Extensions.Views.HR.Event.EmployeeVacationBalance)) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim Events As New List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim HRPrst As New DBContext.HRSetupPrst(DataContext)
        Dim ServiceYearsByCorporateStartDate = (From HR In HRPrst.GetAll Where HR.ClusterCode = EventRule.ClusterCode And HR.PropertyCode = EventRule.PropertyCode Select ByCorporateStartDate = HR.ServiceYearsByCorporateStartDate).SingleOrDefault

        ' The balances are already filtered to exhausted ones. A rule therefore yields one event
        ' per balance row of its vacation type. These events carry no RuleID, ExpiryDate or
        ' details, unlike the service-year events.
        For Each EmployeeVacationBalanceView In EmployeeVacationBalancesView
            If EventRule.VacationTypeCode <> EmployeeVacationBalanceView.VacationTypeCode Then
                Continue For
            End If
            Dim EventView As New Entities.Extensions.Views.HR.Event.Event
            With EventView
                .ClusterCode = EventRule.ClusterCode
                .PropertyCode = EventRule.PropertyCode
                .EventTypeID = EventRule.EventTypeID
                .ReminderInterval = EventRule.ReminderInterval
                .EmployeeNumber = EmployeeVacationBalanceView.EmployeeNumber
            End With
            Events.Add(EventView)
        Next

        Return Events
    End Function
    Private Function GetPossibleEmployeeServiceYearsEvents(
                                                        STManager As IST,
                                                        EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule),
                                                        Employees As List(Of Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim Events As New List(Of Entities.Extensions.Views.HR.Event.Event)
        ' Rules are evaluated independently and their results are concatenated in rule order.
        For Each EventRuleView In EventRulesView
            Events.AddRange(GetPossibleEmployeeServiceYearsEventsByRule(STManager,
                                                                        EventRuleView,
                                                                        Employees))
        Next
        Return Events
    End Function

    ''' <summary>
    ''' Builds one event per employee whose anniversary for this rule's service years falls between today
    ''' and the rule's event days ahead.
    ''' </summary>
    Private Function GetPossibleEmployeeServiceYearsEventsByRule(
                                                    STManager As IST,
                                                    EventRuleView As Entities.Extensions.Views.HR.Event.EventRule,
                                                    Employees As List(Of Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim Events As New List(Of Entities.Extensions.Views.HR.Event.Event)
        ' This is the last date still inside the window. For example, with EventDays 30, an
        ' anniversary exactly 30 days ahead is included and one 31 days ahead is not.
        Dim ExpiryDate = Today.AddDays(EventRuleView.EventDays)
        ' The HR setup is read once per rule and decides which start date the anniversary is
        ' counted from.
        Dim ServiceYearsByCorporateStartDate = STManager.GetHRSetup(EventRuleView.ClusterCode, EventRuleView.PropertyCode).ServiceYearsByCorporateStartDate
        For Each Employee In Employees
            ' A rule with zero or negative service years produces no events, whatever the employee
            ' list holds.
            If (EventRuleView.ServiceYears <= 0) Then
                Continue For
            End If
            Dim ServicePeriods As Date
            ' AddYears keeps day and month. For example, ServiceYears 10 on a start date of 10
            ' June gives 10 June ten years later. A 29 February start falls back to 28 February in
            ' non-leap years.
            If (ServiceYearsByCorporateStartDate) Then
                ServicePeriods = Employee.CorporateStartDate.AddYears(EventRuleView.ServiceYears)
            Else
                ServicePeriods = Employee.StartDate.AddYears(EventRuleView.ServiceYears)
            End If

            ' An anniversary falling today still raises an event. Anniversaries already past, or
            ' beyond the rule's event days, are skipped.
            If ServicePeriods < Today OrElse ServicePeriods > ExpiryDate Then
                Continue For
            End If
            Dim EventView As New Entities.Extensions.Views.HR.Event.Event
            With EventView
                .ClusterCode = EventRuleView.ClusterCode
                .PropertyCode = EventRuleView.PropertyCode
                .EventTypeID = EventRuleView.EventTypeID
                .ReminderInterval = EventRuleView.ReminderInterval
                .RuleID = EventRuleView.RuleID
                .EmployeeNumber = Employee.EmployeeNumber
                ' ExpiryDate here is the anniversary itself, not the window-end local of the same
                ' name.
                .ExpiryDate = ServicePeriods
                ' The event date is written day-first with a fixed pattern. The service years are
                ' written with the default number formatting.
                .EventDetails = GetEventDetails({"EventDate", "ServiceYears"}, {ServicePeriods.ToString("dd/MM/yyyy"), EventRuleView.ServiceYears.ToString})
            End With
            Events.Add(EventView)
        Next
        Return Events
    End Function
#End Region
#End Region
#End Region
End Class
End Namespace
