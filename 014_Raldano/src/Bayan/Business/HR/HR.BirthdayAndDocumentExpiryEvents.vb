' Builds candidate HR reminder events for upcoming employee birthdays and official document
' expiries, each limited to a window running from today to today plus the rule's EventDays.
' Birthday events come from applying every rule to a supplied employee list. Document expiry rules
' are first split by event type, and each group is passed to its own generator. Employee document
' rules share one document list, loaded for the first rule's cluster and property, and each rule
' then filters it by its document type. Every event copies the rule's cluster, property, type,
' reminder interval and rule ID, and gets a details string from GetEventDetails.
Imports System.Transactions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions.Views.HR.[Event]
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence


Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

        ''' <summary>
        ''' Flattens the dependants of the employees returned by GetEmployees, keeping only those in
        ''' the requested cluster and property whose parent employee is not archived, and projects
        ''' them into DependantMainDetails.
        ''' </summary>
        Private Function GetEmployeeDependantMainDetailsViewByPropertyCode(ClusterCode As String, PropertyCode As String) As List(Of DependantMainDetails)


            Dim Employee = GetEmployees(ClusterCode, PropertyCode, False)

            Return (From E In Employee.SelectMany(Function(x) x.EmployeeDependants) Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And Not (E.Employee.Archived) Select New DependantMainDetails With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber, .DependatNumber = E.DependantNumber, .BirthDate = E.BirthDate}).ToList

        End Function
        ''' <summary>
        ''' Pairs tags and values by index, so ValueArray must hold at least as many items as
        ''' TagNameArray. Tag "EventDate" with value V yields
        ''' "&lt;EventDetails&gt;&lt;EventDate&gt;V&lt;/EventDate&gt;&lt;/EventDetails&gt;". An
        ''' empty tag array yields just the wrapper, because concatenating onto Nothing starts from
        ''' an empty string.
        ''' </summary>
        Private Function GetEventDetails(TagNameArray As String(), ValueArray As String()) As String
            Dim EventDetailsStr As String = Nothing
            Dim EventDetailsStrMin As String = "<EventDetails>"
            Dim EventDetailsStrMax As String = "</EventDetails>"
            For i As Integer = 0 To TagNameArray.Count - 1
                EventDetailsStr += String.Format("<{0}>{1}</{0}>", TagNameArray(i), ValueArray(i))
            Next
            EventDetailsStr = EventDetailsStrMin & EventDetailsStr & EventDetailsStrMax
            Return EventDetailsStr
        End Function
        ''' <summary>
        ''' Results are concatenated in rule order, so an employee whose birthday falls inside
        ''' several rules' windows gets one event per rule.
        ''' </summary>
        Private Function GetPossibleBirthdayEvents(EventRulesView As List(Of EventRule), Employees As List(Of MainDetails)) As List(Of [Event])

            Dim EventList = New List(Of [Event])

            For Each r As EventRule In EventRulesView


                EventList.AddRange(GetPossibleBirthdayEventsByRule(r, Employees))

            Next

            Return EventList


        End Function

        Private Function GetPossibleBirthdayEventsByRule(EventRuleView As EventRule, Employees As List(Of MainDetails)) As List(Of [Event])
            Dim BirthdayDate As Date
            Dim EventList = New List(Of [Event])

            ' The window end is inclusive, as is today, so EventDays of 7 accepts birthdays from
            ' today through seven days later. A negative EventDays leaves no date that passes both
            ' checks below.
            Dim eventDate As Date = Date.Today.AddDays(EventRuleView.EventDays)
            Dim [Event] As [Event]
            For Each Item As MainDetails In Employees

                'Generate BirthdayDate

                If Item.BirthDate.Month < Date.Today.Month Then
                    ' When the birth month is earlier than the current month, this year's birthday
                    ' is already over, so the next year's is used. For example, a month-3 birthday
                    ' seen in month 6 moves to next year. In the current month this year's date is
                    ' kept even if its day has passed, and the check below then skips it.
                    BirthdayDate = Item.BirthDate.AddYears((Date.Today.Year - Item.BirthDate.Year) + 1)
                Else
                    BirthdayDate = Item.BirthDate.AddYears(Date.Today.Year - Item.BirthDate.Year)

                End If

                ' Events are only made for birthdays that fall between today and eventDate.
                If BirthdayDate < Date.Today Then
                    'passed
                    Continue For
                ElseIf BirthdayDate > eventDate Then
                    'too fare
                    Continue For
                End If

                [Event] = New [Event]() With {
                    .ClusterCode = EventRuleView.ClusterCode,
                    .PropertyCode = EventRuleView.PropertyCode,
                    .EventTypeID = EventRuleView.EventTypeID,
                .ReminderInterval = EventRuleView.ReminderInterval,
                .RuleID = EventRuleView.RuleID,
                .EmployeeNumber = Item.EmployeeNumber,
                .ExpiryDate = BirthdayDate,
                .EventDetails = GetEventDetails({"EventDate"}, {BirthdayDate.ToString("dd/MM/yyyy")})
                }
                EventList.Add([Event])
            Next

            Return EventList


        End Function

        Private Function GetPossibleDocumentExpiryEvents(EventRulesView As List(Of EventRule)) As List(Of [Event])

            Dim EventList = New List(Of [Event])

            ' Rules of any other event type are ignored here, so birthday rules in the same list
            ' produce nothing.
            Dim EventRuleViewList As List(Of EventRule) = (From R In EventRulesView Where R.EventTypeID = _Event.Occurrence.Type.EmployeeDocumentExpiry).ToList
            ' The Count checks keep empty groups away from the generators, which rely on at least
            ' one rule being present.
            If EventRuleViewList.Count > 0 Then
                EventList.AddRange(GetPossibleEmployeeDocumentExpiryEvents(EventRuleViewList))
            End If

            EventRuleViewList = (From R In EventRulesView Where R.EventTypeID = _Event.Occurrence.Type.DependantDocumentExpiry).ToList
            If EventRuleViewList.Count > 0 Then
                EventList.AddRange(GetPossibleDependantDocumentExpiryEvents(EventRuleViewList))
            End If


            Return EventList

        End Function
        ''' <summary>
        ''' Documents without an expiry date are dropped, since they can never fall inside a
        ''' reminder window. Unlike the dependant query, there is no archived-employee filter here.
        ''' </summary>
        Private Function GetEmployeeOfficialDocumentsViewByPropertyCode(ClusterCode As String, PropertyCode As String) As List(Of EmployeeOfficialDocument)


            Dim Employee = GetEmployees(ClusterCode, PropertyCode, False)

            Return (From E In Employee.SelectMany(Function(x) x.EmployeeOfficialDocuments) Where E.ExpiryDate.HasValue Select New EmployeeOfficialDocument With {
                             .ClusterCode = E.ClusterCode,
                             .PropertyCode = E.PropertyCode,
                             .EmployeeNumber = E.EmployeeNumber,
                             .DocumentTypeCode = E.DocumentTypeCode,
                        .ExpiryDate = E.ExpiryDate
                              }).ToList


        End Function
        Private Function GetPossibleEmployeeDocumentExpiryEvents(EventRulesView As List(Of EventRule)) As List(Of [Event])

            Dim EventList = New List(Of [Event])

            ' Only the first rule's cluster and property are used to load documents, so all rules
            ' in this list are treated as belonging to that property. The caller's Count check
            ' keeps First from failing on an empty list.
            Dim Documents = GetEmployeeOfficialDocumentsViewByPropertyCode(EventRulesView.First.ClusterCode, EventRulesView.First.PropertyCode)


            For Each r As EventRule In EventRulesView

                ' A document whose type matches several rules produces one event for each of them.
                EventList.AddRange(GetPossibleEmployeeDocumentExpiryEventsByRule(r, Documents.Where(Function(E) E.DocumentTypeCode = r.OfficialDocumentTypeCode).ToList))


            Next

            Return EventList

        End Function
        Private Function GetPossibleEmployeeDocumentExpiryEventsByRule(EventRuleView As EventRule, EmployeeOfficialDocumentsView As List(Of EmployeeOfficialDocument)) As List(Of [Event])

            Dim EventList = New List(Of [Event])

            Dim eventDate As Date = Date.Today.AddDays(EventRuleView.EventDays)
            Dim [Event] As [Event]
            For Each Item As EmployeeOfficialDocument In EmployeeOfficialDocumentsView

                ' This uses the same inclusive window as birthdays, so a document expiring today
                ' is still reported, while one that expired yesterday is skipped.
                If Item.ExpiryDate > eventDate Then
                    'too fare
                    Continue For

                ElseIf Item.ExpiryDate < Date.Today Then
                    'passed
                    Continue For
                End If

                [Event] = New [Event]() With {
                    .ClusterCode = EventRuleView.ClusterCode,
                    .PropertyCode = EventRuleView.PropertyCode,
                    .EventTypeID = EventRuleView.EventTypeID,
                .ReminderInterval = EventRuleView.ReminderInterval,
                .RuleID = EventRuleView.RuleID,
                .EmployeeNumber = Item.EmployeeNumber,
                .ExpiryDate = Item.ExpiryDate,
                .EventDetails = GetEventDetails({"EventDate"}, {Item.ExpiryDate.ToString("dd/MM/yyyy")})
                }
                EventList.Add([Event])
            Next

            Return EventList


        End Function

    End Class
End Namespace
