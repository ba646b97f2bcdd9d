' Finds employees whose birthdays fall within the look-ahead window set by each birthday event
' rule for one cluster and property, and returns them as events. Event types and event rules are
' read for the same cluster and property and paired by category in a query, and only category 1
' pairs are kept. These pairs are joined to the employees on cluster and property and filtered by
' date window, age and gender. The resulting list is then cut down in memory to one event per
' employee and birthday date.
Imports System.Transactions
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence
Imports Raldano.MSSql.Core
Imports System.Data.Objects
Imports System.Data.Entity
Imports System.Linq.Expressions

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

    ''' <summary>
    ''' Each returned event carries the employee's cluster, property and number, the event type of
    ''' the rule that matched, and the upcoming birthday as ExpiryDate.
    ''' </summary>
    Public Function GetPossibleAgeEvents(ByVal ClusterCode As String, _
                                         ByVal PropertyCode As String) As List(Of Entities.Extensions.Views.HR.Event.Event) Implements Interfaces.HR.IHR.GetPossibleAgeEvents
        ' Holds the rules after they are paired with event types, while RuleCollection1 holds the
        ' rules exactly as read.
        Dim RuleCollection As IQueryable(Of Entities.Extensions.Views.HR.Event.EventRule)

        Dim RuleCollection1 As IQueryable(Of Entities.EventRule)

        Dim STManager = GetST()

        Dim EventTypes = STManager.GetEventTypes(ClusterCode, PropertyCode)

        ' Rules and event types are both read for the same cluster and property, so the pairing
        ' below never mixes data across properties.
        RuleCollection1 = STManager.GetEventRules(ClusterCode, PropertyCode)

        ' Every rule is paired with every event type of its own category. For categories 2 and 8,
        ' a rule with no document or vacation code matches all types of that category, and a rule
        ' with a code matches only types with that code. The vacation and document codes in the
        ' output come from the event type, not the rule. The last Where filters on the projected
        ' row, so only category 1 pairs leave this query.
        RuleCollection = (From ER In RuleCollection1
                          From ET In EventTypes
                          Where
                              ((ET.EventCategoryID = 2 And ER.OfficialDocumentTypeCode Is Nothing) Or (ET.EventCategoryID = 8 And ER.VacationTypeCode Is Nothing) Or
                               (ET.EventCategoryID <> 2 And ET.EventCategoryID <> 8) Or
                               (ET.EventCategoryID = 2 And ER.OfficialDocumentTypeCode = ET.OfficialDocumentTypeCode) Or
                               (ET.EventCategoryID = 8 And ER.VacationTypeCode = ET.VacationTypeCode)) And
                              ER.EventCategoryID = ET.EventCategoryID
                          Select ER = New Entities.Extensions.Views.HR.Event.EventRule With {.ClusterCode = ER.ClusterCode, _
                                                                                        .PropertyCode = ER.PropertyCode, _
                                                                                        .EventCategoryID = ET.EventCategoryID, _
                                                                                        .EventTypeID = ET.EventTypeID, _
                                                                                        .RuleNumber = ER.RuleNumber, _
                                                                                        .GenderCode = ER.GenderCode, _
                                                                                        .ServiceYears = ER.ServiceYears, _
                                                                                        .ServiceDays = ER.ServiceDays, _
                                                                                        .VacationTypeCode = ET.VacationTypeCode, _
                                                                                        .OfficialDocumentTypeCode = ET.OfficialDocumentTypeCode, _
                                                                                        .DependantRelationCode = ER.DependantRelationCode, _
                                                                                        .DependantTypeCode = ER.DependantTypeCode, _
                                                                                        .Age = ER.Age, _
                                                                                        .EventDays = ER.EventDays}
                          Where ER.EventCategoryID = 1)

        ' The join below matches each employee with every category 1 rule of the same cluster and
        ' property. One employee can therefore pass several rules for the same birthday.
        Dim EmployeeCollection = GetEmployees(ClusterCode, PropertyCode, False)


        ' Picks the birthday in the current year, or the next year if its month has passed. For
        ' someone born in March, when today is in May, the code adds (current year - birth year +
        ' 1) years. Both ends of the window are exclusive: a birthday today or exactly EventDays
        ' ahead is left out. A rule with an age keeps only the birthday on which that age is
        ' reached, and a rule with a gender code only employees of that gender.
        Dim UpcomingBirthdayEvents = (From E In EmployeeCollection
        Join ER In RuleCollection
        On E.ClusterCode Equals ER.ClusterCode And E.PropertyCode Equals ER.PropertyCode
        Select E, ER, EventDate = DbFunctions.AddDays(Today, ER.EventDays)).Select(Function(x) New With {x.E, _
                                                                                                             x.ER, _
                                                                                                             x.EventDate,
            .NextBirthday = If(x.E.BirthDate.Month < Today.Month, DbFunctions.AddYears(x.E.BirthDate, Today.Year - x.E.BirthDate.Year + 1), DbFunctions.AddYears(x.E.BirthDate, Today.Year - x.E.BirthDate.Year))}).Where(Function(x) (x.NextBirthday > Today And x.NextBirthday < x.EventDate) And (x.ER.Age Is Nothing Or DbFunctions.AddYears(x.E.BirthDate, x.ER.Age) = x.NextBirthday) And (String.IsNullOrEmpty(x.ER.GenderCode) Or x.E.GenderCode = x.ER.GenderCode)).Select(Function(x) New Entities.Extensions.Views.HR.Event.Event With {.ClusterCode = x.E.ClusterCode,
                .PropertyCode = x.E.PropertyCode,
                .EventTypeID = x.ER.EventTypeID,
                .EmployeeNumber = x.E.EmployeeNumber,
                .ExpiryDate = x.NextBirthday}).ToList

        'Foreach بدلیل عدم پشتیبانی کوئری از الگوریتم پیدا کردن مناسب
        Dim ReturnValue As New List(Of Entities.Extensions.Views.HR.Event.Event)
        For Each FilteredEvent In UpcomingBirthdayEvents
            ' An event is a duplicate when it has the same employee number and the same birthday
            ' date. For example, if two rules both match employee 15 for the same birthday, only
            ' the first in query order is kept, and so is its EventTypeID. Each check scans the
            ' whole list built so far.
            If Not ReturnValue.Any(Function(x) x.EmployeeNumber = FilteredEvent.EmployeeNumber And x.ExpiryDate = FilteredEvent.ExpiryDate) Then
                ReturnValue.Add(FilteredEvent)
            End If
        Next

        ' If no employee meets any rule, the list is empty rather than Nothing.
        Return ReturnValue
    End Function

End Class
End Namespace
