' Builds the list of HR notification events for one cluster and property. GetPossibleEvents loads
' event types and event rules through the ST manager, pairs each enabled, active rule with its
' matching type, and loads the employee main details once. It then splits the paired rules by
' event identifier and passes each non-empty group to its own generator, appending what each
' returns. Events whose ID was already collected are dropped before returning. The manager
' instance and the employee list are shared by the generators that take them.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Event
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST
Imports System.Transactions
Imports Raldano.Bayan.Entities.ComplexTypes
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Enumerations

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Base.BusinessManagerBase
    Implements Interfaces.HR.IHR


    ''' <summary>
    ''' Generators run in a fixed order, and that order decides which event survives when two share
    ''' an ID in the de-duplication at the end.
    ''' </summary>
    Public Function GetPossibleEvents(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Entities.Extensions.Views.HR.Event.Event) Implements Interfaces.HR.IHR.GetPossibleEvents

        Dim Manager As IST = GetST()

        Log.WriteEntry("Get event types", 1)
        ' ToList materialises the types once, because the cross join below enumerates them again
        ' for every rule.
        Dim EventTypes = (Manager.GetEventTypes(ClusterCode, PropertyCode)).ToList
        Log.WriteEntry("Number of event types is : " & EventTypes.Count.ToString, 1)

        Log.WriteEntry("Get event rules", 1)
        Dim EventRules = (Manager.GetEventRules(ClusterCode, PropertyCode)).ToList
        Log.WriteEntry("Number of event rules is : " & EventRules.Count.ToString, 1)


        Log.WriteEntry("Combine event types with event rules and put them in event type rules", 1)
        ' Every rule is paired with every type, and a pair is kept only when the rule's
        ' EventTypeIdentifier equals the type's ID and the rule is both Enabled and Active. For
        ' example, 3 rules and 4 types give 12 candidate pairs. A rule whose identifier matches no
        ' type is dropped, and a rule matching two types with the same ID yields two EventRule
        ' objects.
        Dim EventTypeRules = EventRules.SelectMany(Function(R) EventTypes, Function(R, T) New With {.EventRule = R, .EventType = T}).Where(Function(x) x.EventRule.EventTypeIdentifier = x.EventType.ID AndAlso x.EventRule.Enabled AndAlso x.EventRule.Active).Select(Function(y) New Entities.Extensions.Views.HR.Event.EventRule(y.EventRule, y.EventType)).ToList
        Log.WriteEntry("Numberevent type rules is : " & EventTypeRules.Count.ToString, 1)

        Log.WriteEntry("Get non archived employees", 1)
        ' The list is materialised once here and reused by the birthday, medical insurance, age
        ' and service-years generators.
        Dim Employees = GetEmployeeMainDetailsViewByPropertyCode(ClusterCode, PropertyCode)
        Log.WriteEntry("Number of non archived employees is : " & Employees.Count.ToString, 1)

        Dim PossibleEvents As New List(Of Entities.Extensions.Views.HR.Event.Event)

        Log.WriteEntry("filter birthday rules from  event type rules ", 1)
        ' Ascending NotificationDays, so this generator receives the rule with the shortest notice
        ' window first.
        Dim BirthdayRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.Birthday_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of birthday rules is : " & BirthdayRules.Count.ToString, 1)
        ' The Count check skips the generator entirely when no rules of this kind exist.
        If BirthdayRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleBirthdayEvents(BirthdayRules, Employees))


        Log.WriteEntry("filter document expiry rules from  event type rules ", 1)
        ' Unlike the other groups, these rules are not sorted. Their generator gets neither the
        ' employee list nor the manager.
        Dim DocumentExpiryRules = (EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.ExpiryDocument_ID).ToList)
        Log.WriteEntry("Number of document expiry rules is : " & DocumentExpiryRules.Count.ToString, 1)
        If DocumentExpiryRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleDocumentExpiryEvents(DocumentExpiryRules))

        Log.WriteEntry("filter medical insurance rules from  event type rules ", 1)
        Dim MedicalInsuranceRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.MedicalInsurance_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of medical insurance rules is : " & MedicalInsuranceRules.Count.ToString, 1)
        If MedicalInsuranceRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleMedicalInsuranceEvents(MedicalInsuranceRules, Employees))


        Log.WriteEntry("filter social security not deducted employee rules from  event type rules ", 1)
        Dim SocialSecurityRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.SocialSecurityNotDeductedEmployee_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of social security not deducted employee rules is : " & SocialSecurityRules.Count.ToString, 1)
        ' This generator receives the ST manager rather than the employee list.
        If SocialSecurityRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleSocialSecurityNotDeductedEvents(SocialSecurityRules, Manager))


        Log.WriteEntry("filter age rules from  event type rules ", 1)
        Dim AgeRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.EmployeeAge_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of age rules is : " & AgeRules.Count.ToString, 1)
        If AgeRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleAgeEvents(AgeRules, Employees))


        Log.WriteEntry("filter service years rules from  event type rules ", 1)
        Dim ServiceYearsRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.EmployeeServiceYears_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of service years rules is : " & ServiceYearsRules.Count.ToString, 1)
        ' Both the manager and the shared employee list are passed here.
        If ServiceYearsRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleEmployeeServiceYearsEvents(Manager, ServiceYearsRules, Employees))


        Log.WriteEntry("filter balance exceeding entitlement rules from  event type rules ", 1)
        Dim BalanceExceedingEntitlementRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.LeaveBalance_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of exceeding entitlement rules is : " & BalanceExceedingEntitlementRules.Count.ToString, 1)
        ' Only the rules are passed to this generator, as with document expiry, pre-employment and
        ' future increase.
        If BalanceExceedingEntitlementRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleBalanceExceedingEntitlementEvents(BalanceExceedingEntitlementRules))

        Log.WriteEntry("filter pre-employment checklist rules from  event type rules ", 1)
        Dim PreEmploymentRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.PreEmploymentCheckList_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of pre-employment checklist rules is : " & PreEmploymentRules.Count.ToString, 1)
        If PreEmploymentRules.Count > 0 Then PossibleEvents.AddRange(GetPreEmploymentChecklistEvents(PreEmploymentRules))

        Log.WriteEntry("filter future increase rules from  event type rules ", 1)
        Dim FutureIncreaseRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.FutureIncrease_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of future increase rules is : " & FutureIncreaseRules.Count.ToString, 1)
        If FutureIncreaseRules.Count > 0 Then PossibleEvents.AddRange(GetPossibleFutureIncreaseEvents(FutureIncreaseRules))

        Log.WriteEntry("filter public holiday rules from  event type rules ", 1)
        Dim PublicHolidayRules = EventTypeRules.Where(Function(x) x.Identifier = EventTypeIdentifiers.PublicHoliday_ID).OrderBy(Function(y) y.NotificationDays).ToList
        Log.WriteEntry("Number of public holiday rules is : " & PublicHolidayRules.Count.ToString, 1)
        ' Only the first rule, the one with the smallest NotificationDays after sorting, is used;
        ' any further public holiday rules are ignored.
        If PublicHolidayRules.Count > 0 Then PossibleEvents.AddRange(GetPossiblePublicHolidayEvents(PublicHolidayRules.First))

        Log.WriteEntry("Number of events is : " & PossibleEvents.Count.ToString, 1)

        ' De-duplication keeps the first event seen for each ID. For example, events with IDs 5,
        ' 7, 5 reduce to 5, 7, so an earlier generator's event wins over a later one with the same
        ' ID. Any rescans the kept list for each item, so the cost grows with the square of the
        ' event count.
        Dim DistinctEvents As New List(Of Entities.Extensions.Views.HR.Event.Event)
        For Each Item In PossibleEvents
            If Not DistinctEvents.Any(Function(x) x.ID = Item.ID) Then DistinctEvents.Add(Item)
        Next
        Log.WriteEntry("Number of distinct events is : " & DistinctEvents.Count.ToString, 1)

        Return DistinctEvents

    End Function


    ''' <summary>
    ''' Each Employee from GetEmployees, called with False as its third argument, is projected into
    ''' a MainDetails carrying identity, gender and the birth, start and corporate start dates.
    ''' ToList runs the query once, so the caller's Count and every generator use the same in-memory
    ''' list.
    ''' </summary>
    Private Function GetEmployeeMainDetailsViewByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of MainDetails)
        Dim Query = GetEmployees(ClusterCode, PropertyCode, False)
        Return (From E As Employee In Query
                        Select New MainDetails With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber, .GenderCode = E.GenderCode, .BirthDate = E.BirthDate, .StartDate = E.StartDate, .CorporateStartDate = E.CorporateStartDate}).ToList
    End Function

End Class
End Namespace
