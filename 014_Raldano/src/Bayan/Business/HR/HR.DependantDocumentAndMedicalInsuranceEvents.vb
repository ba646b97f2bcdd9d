' Builds candidate HR reminder events from event rules for two cases: dependant official documents
' nearing expiry, and employees nearing the end of a medical insurance service period. The
' dependant path loads the property's document views once, narrows them for each rule by dependant
' type and relation, and passes each subset to a per-rule builder. The medical path passes the
' whole employee list to a per-rule builder. Both builders keep items whose date falls between
' today and today plus the rule's EventDays, inclusive, and stamp each event with the rule's
' identifiers. One event is produced per matching item per rule, so an item matching several rules
' yields several events.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK

Namespace Bayan.Business.HR
   Partial Public Class HR
      Inherits BusinessManagerBase
      Implements IHR


#Region "Properties"

      ''' <summary>
      ''' Only documents that have an expiry date and belong to non-archived employees are returned,
      ''' so callers compare ExpiryDate without a missing-value case. Dependant type and relation
      ''' codes are copied from the related dependant, so rules can filter without further lookups.
      ''' </summary>
      Private Function GetEmployeeDependantOfficialDocumentViewByPropertyCode(ClusterCode As String, PropertyCode As String) As List(Of Entities.Extensions.Views.HR.Event.DependantOfficialDocument)
         Dim PrstEmployeeDependantOfficialDocument As New Persistence.DBContext.EmployeeDependantOfficialDocumentPrst(DataContext)
         Dim ViewX As List(Of Entities.Extensions.Views.HR.Event.DependantOfficialDocument) = (From E In PrstEmployeeDependantOfficialDocument.GetAll()
                                                                                              Where E.ClusterCode = ClusterCode And
                                                                                                    E.PropertyCode = PropertyCode And
                                                                                                    Not E.EmployeeDependant.Employee.Archived And
                                                                                                    E.ExpiryDate.HasValue
                                                          Select New Entities.Extensions.Views.HR.Event.DependantOfficialDocument With
                                                                              {.ClusterCode = E.ClusterCode,
                                                                               .PropertyCode = E.PropertyCode,
                                                                               .EmployeeNumber = E.EmployeeNumber,
                                                                               .DependantNumber = E.DependantNumber,
                                                                               .DependantTypeCode = E.EmployeeDependant.DependantTypeCode,
                                                                               .DependantRelationCode = E.EmployeeDependant.DependantType.DependantRelationCode,
                                                                               .OfficialDocumentTypeCode = E.DocumentTypeCode,
                                                                               .ExpiryDate = E.ExpiryDate}).ToList

         Return ViewX
      End Function

      ''' <summary>
      ''' Requires a non-empty rule list, because First() throws on an empty one. Cluster and
      ''' property come from the first rule only, so all rules are expected to share them.
      ''' </summary>
      Private Function GetPossibleDependantDocumentExpiryEvents(EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule)) As List(Of Entities.Extensions.Views.HR.Event.Event)

         Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)

         ' Loaded once and reused for every rule instead of being queried again for each rule.
         Dim DependantOfficialDocumentsView As List(Of Entities.Extensions.Views.HR.Event.DependantOfficialDocument) = GetEmployeeDependantOfficialDocumentViewByPropertyCode(EventRulesView.First().ClusterCode,
                                                                                              EventRulesView.First().PropertyCode)

         For Each RuleView In EventRulesView

            Dim LocalRuleView As Entities.Extensions.Views.HR.Event.EventRule = RuleView

            ' An empty DependantTypeCode or DependantRelationCode on the rule acts as a wildcard.
            ' For example, a rule with only a relation code matches every dependant type that has
            ' that relation.
            EventsView.AddRange(GetPossibleDependantDocumentExpiryEventsByRule(LocalRuleView, DependantOfficialDocumentsView.Where(Function(ET) (String.IsNullOrEmpty(LocalRuleView.DependantTypeCode) OrElse ET.DependantTypeCode = LocalRuleView.DependantTypeCode) And (String.IsNullOrEmpty(LocalRuleView.DependantRelationCode) OrElse ET.DependantRelationCode = LocalRuleView.DependantRelationCode)).ToList))
         Next

         Return EventsView

      End Function

      Private Function GetPossibleDependantDocumentExpiryEventsByRule(EventRuleView As Entities.Extensions.Views.HR.Event.EventRule, DependantOfficialDocumentsView As List(Of Entities.Extensions.Views.HR.Event.DependantOfficialDocument)) As List(Of Entities.Extensions.Views.HR.Event.Event)

         Dim _EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)
         ' Inclusive end of the reminder window; with EventDays 30 and today 1 March, _ToDate is
         ' 31 March.
         Dim _ToDate As Date = Today.AddDays(EventRuleView.EventDays)

         For Each _into In DependantOfficialDocumentsView

            ' Repeats the caller's wildcard filter, so the result is the same whether or not the
            ' list was pre-filtered, and the empty branches mean skip. The later branches keep
            ' only documents with today <= expiry <= _ToDate. With the window above, 15 March is
            ' kept, 5 April is too far ahead and 28 February has already passed.
            If Not String.IsNullOrEmpty(EventRuleView.DependantTypeCode) And Not _into.DependantTypeCode = EventRuleView.DependantTypeCode Then

            ElseIf Not String.IsNullOrEmpty(EventRuleView.DependantRelationCode) And Not _into.DependantRelationCode = EventRuleView.DependantRelationCode Then

            ElseIf _into.ExpiryDate > _ToDate Then
            ElseIf _into.ExpiryDate < Today Then
            Else

               ' Key and value arrays are passed in matching order, and the date is formatted
               ' day-first.
               Dim _Event As New Entities.Extensions.Views.HR.Event.Event With
                        {
                        .ClusterCode = EventRuleView.ClusterCode,
                        .PropertyCode = EventRuleView.PropertyCode,
                        .EventTypeID = EventRuleView.EventTypeID,
                        .ReminderInterval = EventRuleView.ReminderInterval,
                        .RuleID = EventRuleView.RuleID,
                        .EmployeeNumber = _into.EmployeeNumber,
                        .DependantNumber = _into.DependantNumber,
                        .ExpiryDate = _into.ExpiryDate,
                        .EventDetails = GetEventDetails(New String() {"EventDate"}, New String() {_into.ExpiryDate.ToString("dd/MM/yyyy")})}

               _EventsView.Add(_Event)

            End If

         Next

         Return _EventsView

      End Function

      ''' <summary>
      ''' Every rule is evaluated against the whole employee list, with no per-rule narrowing here.
      ''' </summary>
      Private Function GetPossibleMedicalInsuranceEvents(EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule), Employees As List(Of Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)

         Dim EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)

         For Each EventRule In EventRulesView
            EventsView.AddRange(GetPossibleMedicalInsuranceEventsByRule(EventRule, Employees))
         Next

         Return EventsView

      End Function

      Private Function GetPossibleMedicalInsuranceEventsByRule(EventRuleView As Entities.Extensions.Views.HR.Event.EventRule, ByRef Employees As List(Of Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)) As List(Of Entities.Extensions.Views.HR.Event.Event)

         Dim _EventsView As New List(Of Entities.Extensions.Views.HR.Event.Event)

         Dim _ToDate As Date = Today.AddDays(EventRuleView.EventDays)

         For Each Employee In Employees

            ' The expiry date is derived from the start of service. For example, StartDate 1
            ' January plus ServiceDays 90 gives 1 April in a non-leap year.
            Dim ExpiryDate As Date = Employee.StartDate.AddDays(EventRuleView.ServiceDays)

            ' With today 20 March and EventDays 14, _ToDate is 3 April, so 1 April falls inside
            ' the inclusive window and yields an event. Dates already past are dropped.
            If ExpiryDate > _ToDate Then
               'Ignore
            ElseIf ExpiryDate < Today Then
               'Ignore
            Else

               ' No DependantNumber is set because the event concerns the employee. ServiceDays is
               ' passed as the MedicalInsuranceDays detail alongside the date.
               Dim _Event As New Entities.Extensions.Views.HR.Event.Event With
                        {
                        .ClusterCode = EventRuleView.ClusterCode,
                        .PropertyCode = EventRuleView.PropertyCode,
                        .EventTypeID = EventRuleView.EventTypeID,
                        .ReminderInterval = EventRuleView.ReminderInterval,
                        .RuleID = EventRuleView.RuleID,
                        .EmployeeNumber = Employee.EmployeeNumber,
                        .ExpiryDate = ExpiryDate,
                        .EventDetails = GetEventDetails(New String() {"EventDate", "MedicalInsuranceDays"}, New String() {ExpiryDate.ToString("dd/MM/yyyy"), EventRuleView.ServiceDays.ToString})}

               _EventsView.Add(_Event)

            End If

         Next

         Return _EventsView

      End Function

#End Region

   End Class
End Namespace
