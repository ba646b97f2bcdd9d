' Builds candidate HR event views from event rules for two kinds of event: employees whose payroll
' for the last closed month (or the first month, if none is closed) has no social security
' deduction line, and employees or dependants who reach a rule's age between today and the rule's
' lookahead window. The outer functions read people through the cluster and property of the first
' rule in their list, so they need a non-empty list. They then call a ByRule function once per
' rule. That function copies the rule's identifiers onto a new Event for each qualifying person,
' and the results are concatenated, so a person matching several rules gets one event per rule.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.Common.CodeDescription
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities.Extensions.Views.HR
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements Interfaces.HR.IHR

#Region "Get"

#Region "Get Employees"

#Region "Get Events"


        'Create Missing Events for Social Security Not Deducted Event
        Private Function GetEmployeeMainDetailsViewForSocialSecurityNotDeducted(ByVal STManager As Interfaces.ST.IST,
                                                                     ByVal ClusterCode As String,
                                                                     ByVal PropertyCode As String,
                                                                     ByRef PayMonth As String) As List(Of EmployeeProfile.MainDetails)


            'Get Social Security Deduction Code
            Dim Deduction As Entities.Deduction = Nothing
            ' The "SSD" key selects the property's social security deduction. If the property has
            ' none, an empty list comes back and PayMonth is left unset, so the caller builds no
            ' events at all.
            Dim PropertySignificantDeduction As Entities.PropertySignificantDeduction = STManager.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD")
            If PropertySignificantDeduction IsNot Nothing Then
                Deduction = PropertySignificantDeduction.Deduction
            Else
                Return New List(Of EmployeeProfile.MainDetails)
            End If

            ' Deduction cannot be Nothing here from the lookup branch, because the Else branch has
            ' already returned.
            Dim DeductionCode As String = Deduction.DeductionCode

            ' A property with no closed month yet falls back to its first payroll month, so
            ' PayrollMonth is only Nothing if both lookups find nothing.
            Dim PayrollMonth = GetLastClosedPayrollMonth(ClusterCode, PropertyCode)
            If PayrollMonth Is Nothing Then PayrollMonth = STManager.GetFirstPayrollMonth(ClusterCode, PropertyCode)
            ' PayMonth is ByRef so the caller learns which month was checked and can pass it on to
            ' the per-rule builder.
            PayMonth = PayrollMonth.PayMonth

            ' Keeps only payroll rows with no deduction line for the code. If employees A, B and C
            ' have rows and only A's row has that code, the result is B and C.
            Dim MP = From MP1 In STManager.GetMonthlyPayrolls(ClusterCode, PropertyCode, PayrollMonth.PayMonth) _
               Where Not MP1.MonthlyPayrollDeductions.Any(Function(x) x.DeductionCode = DeductionCode)

            ' Gender comes from the linked Employee, so each payroll row needs its Employee loaded
            ' for this projection.
            Return (From MP1 In MP Select New EmployeeProfile.MainDetails _
                     With {
                         .ClusterCode = MP1.ClusterCode,
                         .PropertyCode = MP1.PropertyCode,
                         .EmployeeNumber = MP1.EmployeeNumber,
                         .GenderCode = MP1.Employee.GenderCode
                     }).ToList()

        End Function

        'Create Missing Events for Social Security Not Deducted Event
        Private Function GetPossibleSocialSecurityNotDeductedEvents(ByVal EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule), ByVal STManager As Interfaces.ST.IST) As List(Of Entities.Extensions.Views.HR.Event.Event)

            ' Events accumulate here across all rules. The list stays empty when the property has
            ' no social security deduction or every payroll already has it.
            Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)
            'Events View
            Dim Employees As List(Of EmployeeProfile.MainDetails) = Nothing
            ' Filled by the ByRef argument of the next call.
            Dim PayMonth As String = Nothing


            'Take the first Property
            Employees = GetEmployeeMainDetailsViewForSocialSecurityNotDeducted(STManager, EventRulesView.First.ClusterCode, _
                                                                              EventRulesView.First.PropertyCode, PayMonth)

            'Loop in all Event Rules for the Same Company and Property
            If Employees.Count > 0 Then

                ' Every rule receives the same employee list, so two rules for one property yield
                ' two events for each undeducted employee.
                For Each EventRuleView As Entities.Extensions.Views.HR.Event.EventRule In EventRulesView
                    EventsView.AddRange(GetPossibleSocialSecurityNotDeductedEventsByRule(EventRuleView, Employees, PayMonth))
                Next

            End If

            'Return Events View
            Return EventsView

        End Function

        'Create Missing Events for Social Security Not Deducted Event
        Private Function GetPossibleSocialSecurityNotDeductedEventsByRule(ByVal EventRuleView As Entities.Extensions.Views.HR.Event.EventRule, ByVal Employees As List(Of EmployeeProfile.MainDetails), ByVal PayMonth As String) As List(Of Entities.Extensions.Views.HR.Event.Event)
            'Events View
            Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)
            Dim EventView As Entities.Extensions.Views.HR.Event.Event = Nothing

            For Each EmployeeViewModelVariable In Employees

                ' One event per employee, carrying the rule's identifiers. Unlike the age events,
                ' no ExpiryDate or EventDetails is set here.
                EventView = New Entities.Extensions.Views.HR.Event.Event
                With EventView
                    .ClusterCode = EventRuleView.ClusterCode
                    .PropertyCode = EventRuleView.PropertyCode
                    .EventTypeID = EventRuleView.EventTypeID
                    .ReminderInterval = EventRuleView.ReminderInterval
                    .RuleID = EventRuleView.RuleID
                    .EmployeeNumber = EmployeeViewModelVariable.EmployeeNumber
                End With
                EventsView.Add(EventView)
            Next

            Return EventsView

        End Function

        ''' <summary>
        ''' Splits the rules by their employee and dependant flags. A rule with both flags set is
        ''' processed in both branches. Employees are supplied by the caller, while dependants are
        ''' fetched inside the dependant branch.
        ''' </summary>
        Private Function GetPossibleAgeEvents(ByVal EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule), ByVal Employees As List(Of EmployeeProfile.MainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)

            Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)

            'Employees
            Dim EventRules = (From EventRuleView As Entities.Extensions.Views.HR.Event.EventRule In EventRulesView Where EventRuleView.IsEmployeeEvent = True).ToList

            ' Skipping empty groups also keeps the dependant path from calling First on an empty
            ' list.
            If EventRules.Count > 0 Then
                EventsView.AddRange(GetPossibleEmployeeAgeEvents(EventRules, Employees))
            End If

            'Dependants
            EventRules = (From EventRuleView As Entities.Extensions.Views.HR.Event.EventRule In EventRulesView Where EventRuleView.IsDependantEvent = True).ToList

            If EventRules.Count > 0 Then
                EventsView.AddRange(GetPossibleDependantAgeEvents(EventRules))
            End If

            ' Employee age events come first, then dependant age events.
            Return EventsView

        End Function

        'Employee (Male - Female) Age Events
        Private Function GetPossibleEmployeeAgeEvents(ByVal EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule), ByVal Employees As List(Of EmployeeProfile.MainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)

            'Events View
            Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)

            ' Each rule scans the full employee list on its own, so gender and age filtering
            ' happen per rule.
            For Each EventRuleView In EventRulesView
                EventsView.AddRange(GetPossibleEmployeeAgeEventsByRule(EventRuleView, Employees))
            Next

            Return EventsView

        End Function

        'Employee (Male - Female) Age Events
        Private Function GetPossibleEmployeeAgeEventsByRule(ByVal EventRuleView As Entities.Extensions.Views.HR.Event.EventRule, ByVal Employees As List(Of EmployeeProfile.MainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)

            'Events View
            Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)
            Dim EventView As Entities.Extensions.Views.HR.Event.Event = Nothing
            ' The window runs from today to today plus EventDays, and both bounds are inclusive.
            ' With EventDays 30, a birthday 20 days ahead qualifies, one 40 days ahead does not,
            ' and one already past is skipped.
            Dim ExpirationDate As Date
            Dim Age_Date As Date

            'Get Expiration Date
            ExpirationDate = Today.AddDays(EventRuleView.EventDays)

            'Loop in Employees
            For Each EmployeeViewModelVariable As EmployeeProfile.MainDetails In Employees

                ' A rule with an empty or null GenderCode matches every employee. Otherwise only
                ' employees with the same code pass.
                If Not String.IsNullOrEmpty(EventRuleView.GenderCode) And EmployeeViewModelVariable.GenderCode <> EventRuleView.GenderCode Then Continue For
                ' Rules with a zero or negative age produce no employee events.
                If EventRuleView.Age <= 0 Then Continue For
                ' The date the employee turns the rule's age. For example, with Age 65 it is the
                ' 65th birthday. AddYears maps 29 February to 28 February in a non-leap target
                ' year.
                Age_Date = CType(EmployeeViewModelVariable.BirthDate.AddYears(EventRuleView.Age), DateTime)

                'Event is not a future event
                If Age_Date < Today Then Continue For
                'Event Exceeds Expiration Date
                If Age_Date > ExpirationDate Then Continue For

                EventView = New Entities.Extensions.Views.HR.Event.Event
                With EventView
                    .ClusterCode = EventRuleView.ClusterCode
                    .PropertyCode = EventRuleView.PropertyCode
                    .EventTypeID = EventRuleView.EventTypeID
                    .ReminderInterval = EventRuleView.ReminderInterval
                    .RuleID = EventRuleView.RuleID
                    .EmployeeNumber = EmployeeViewModelVariable.EmployeeNumber
                    ' The event expires on the age date itself, not at the end of the window.
                    .ExpiryDate = Age_Date
                    ' Passes names and values as parallel arrays in matching order, with the date
                    ' written as day/month/year text.
                    .EventDetails = GetEventDetails(New String() {"EventDate", "Age"}, New String() {Age_Date.ToString("dd/MM/yyyy"), EventRuleView.Age.ToString})
                End With
                EventsView.Add(EventView)

            Next

            ' Empty when no employee's age date falls inside the window.
            Return EventsView

        End Function

        'Dependant (Male - Female) Age Events
        Private Function GetPossibleDependantAgeEvents(ByVal EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule)) As List(Of Entities.Extensions.Views.HR.Event.Event)

            'Events View
            Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)
            ' Loaded once for the first rule's property and shared by every rule in the list.
            Dim Dependants As List(Of EmployeeProfile.DependantMainDetails)

            'Get Employee Dependant Main Details View
            Dependants = GetEmployeeDependantMainDetailsViewByPropertyCode(EventRulesView.First.ClusterCode, EventRulesView.First.PropertyCode)

            'Loop in Event Rules View
            For Each EventRuleView In EventRulesView
                ' Each rule is checked against every dependant of that property.
                EventsView.AddRange(GetPossibleDependantAgeEventsByRule(EventRuleView, Dependants))
            Next

            Return EventsView

        End Function

        'Dependant (Male - Female) Age Events
        Private Function GetPossibleDependantAgeEventsByRule(ByVal EventRuleView As Entities.Extensions.Views.HR.Event.EventRule, ByVal Dependant As List(Of EmployeeProfile.DependantMainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)

            'Events View
            Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)
            Dim EventView As Entities.Extensions.Views.HR.Event.Event = Nothing
            Dim ExpirationDate As Date
            Dim Age_Date As Date

            'Get Expiration Date
            ExpirationDate = Today.AddDays(EventRuleView.EventDays)

            'Loop in Dependants
            For Each EmployeeDependantMainDetailsViewVariable As EmployeeProfile.DependantMainDetails In Dependant

                ' Dependant rules apply only the age check. No gender filter is applied here,
                ' unlike for employees.
                If EventRuleView.Age <= 0 Then Continue For
                ' Same age-date calculation as for employees, using the dependant's birth date.
                Age_Date = CType(EmployeeDependantMainDetailsViewVariable.BirthDate.AddYears(EventRuleView.Age), DateTime)

                'Event is not a future event
                If Age_Date < Today Then Continue For
                'Event Exceeds Expiration Date
                If Age_Date > ExpirationDate Then Continue For

                EventView = New Entities.Extensions.Views.HR.Event.Event
                With EventView
                    .ClusterCode = EventRuleView.ClusterCode
                    .PropertyCode = EventRuleView.PropertyCode
                    .EventTypeID = EventRuleView.EventTypeID
                    .ReminderInterval = EventRuleView.ReminderInterval
                    .RuleID = EventRuleView.RuleID
                    ' EmployeeNumber links the event to the dependant's employee, and
                    ' DependantNumber identifies which dependant it concerns.
                    .EmployeeNumber = EmployeeDependantMainDetailsViewVariable.EmployeeNumber
                    .DependantNumber = EmployeeDependantMainDetailsViewVariable.DependatNumber
                    .ExpiryDate = Age_Date
                    ' The details use the same keys as employee age events, so both kinds carry
                    ' the same detail layout.
                    .EventDetails = GetEventDetails(New String() {"EventDate", "Age"}, New String() {Age_Date.ToString("dd/MM/yyyy"), EventRuleView.Age.ToString})
                End With
                EventsView.Add(EventView)
            Next

            ' Empty when no dependant reaches the rule's age inside the window.
            Return EventsView

        End Function

#End Region

#End Region

#End Region

    End Class
End Namespace
