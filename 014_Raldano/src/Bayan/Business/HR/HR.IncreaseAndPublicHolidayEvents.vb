' Builds reminder event views for one cluster and property from two sources: unposted employee
' movements that carry an increase record, and public holidays. Each rule supplies a look-ahead
' window from Today through Today plus its EventDays, and only dates inside that window produce
' events. The rule supplies the event type and reminder interval, and GetEventDetails records the
' date under the key "EventDate". GetActiveEvents separately narrows CreateEventView's results to
' enabled events.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Event
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements Raldano.Bayan.Interfaces.HR.IHR

#Region "Retrieve"

    Private Function GetEmployeesIncreaseViewForFutureIncrease(ClusterCode As String, PropertyCode As String) As List(Of Entities.Extensions.Views.HR.Event.EmployeeIncrease)
        Dim Res As List(Of Entities.Extensions.Views.HR.Event.EmployeeIncrease)
        Dim EmpMovmentPrst As New EmployeeMovementPrst(DataContext)
        ' Only movements not yet posted and having an increase record qualify, since these are the
        ' increases still to come.
        Dim Qry = EmpMovmentPrst.GetAll.Where(Function(EM) EM.ClusterCode = ClusterCode And EM.PropertyCode = PropertyCode And EM.Posted = False And EM.EmployeeMovementIncreas IsNot Nothing)
        Res = (From EM In Qry Select New Entities.Extensions.Views.HR.Event.EmployeeIncrease() With {.ClusterCode = EM.ClusterCode, .PropertyCode = EM.PropertyCode, .EmployeeNumber = EM.EmployeeNumber, .MovmentDate = EM.MovementDate}).ToList
        Return Res
    End Function

    Private Function GetPossibleFutureIncreaseEvents(EventRulesView As List(Of Entities.Extensions.Views.HR.Event.EventRule)) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim Res As New List(Of Entities.Extensions.Views.HR.Event.Event)
        ' Employees are loaded once, using the first rule's cluster and property, and shared
        ' across every rule, so the list must not be empty: First throws on an empty list. When no
        ' employees match, no rule is evaluated and the result is empty.
        Dim EmployeesView As List(Of Entities.Extensions.Views.HR.Event.EmployeeIncrease) = GetEmployeesIncreaseViewForFutureIncrease(EventRulesView.First.ClusterCode, EventRulesView.First.PropertyCode)
        If EmployeesView.Count > 0 Then
            For Each EventRuleView In EventRulesView
                Res.AddRange(GetPossibleFutureIncreaseEventsByRule(EventRuleView, EmployeesView))
            Next
        End If
        Return Res
    End Function

    Private Function GetPossibleFutureIncreaseEventsByRule(EventRuleView As Entities.Extensions.Views.HR.Event.EventRule, ByRef Employees As List(Of Entities.Extensions.Views.HR.Event.EmployeeIncrease)) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim Res As New List(Of Entities.Extensions.Views.HR.Event.Event)
        ' The window includes both ends. For example, with EventDays 30 and Today 1 March, dates
        ' from 1 to 31 March pass, while 28 February and 5 April are skipped. A date on the end
        ' day that carries a time of day is later than FutureEndDate and is skipped.
        Dim FutureEndDate As Date = Today.AddDays(EventRuleView.EventDays)
        For Each EmployeeIncreaseView As Entities.Extensions.Views.HR.Event.EmployeeIncrease In Employees
            If EmployeeIncreaseView.MovmentDate > FutureEndDate Then
                Continue For
            ElseIf EmployeeIncreaseView.MovmentDate < Today Then
                Continue For
            End If
            ' Unlike public holiday events, RuleID and ExpiryDate are left unset here.
            Dim EventView As New Entities.Extensions.Views.HR.Event.Event
            With EventView
                .ClusterCode = EventRuleView.ClusterCode
                .PropertyCode = EventRuleView.PropertyCode
                .EventTypeID = EventRuleView.EventTypeID
                .ReminderInterval = EventRuleView.ReminderInterval
                .EmployeeNumber = EmployeeIncreaseView.EmployeeNumber
                ' In this custom format, "/" is replaced by the current culture's date separator.
                .EventDetails = GetEventDetails({"EventDate"}, {EmployeeIncreaseView.MovmentDate.ToString("dd/MM/yyyy")})
            End With
            Res.Add(EventView)
        Next
        Return Res
    End Function

    Private Function GetPossiblePublicHolidayEvents(ByVal EventRuleView As Entities.Extensions.Views.HR.Event.EventRule) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim Res As New List(Of Entities.Extensions.Views.HR.Event.Event)
        Dim FutureEndDate As Date = Today.AddDays(EventRuleView.EventDays)
        Dim PublicHolidayPrst As New PublicHolidayPrst(DataContext)
        Dim PublicHolidaysQry As IQueryable(Of PublicHoliday) = PublicHolidayPrst.GetAll.Where(Function(PH) PH.ClusterCode = EventRuleView.ClusterCode And PH.PropertyCode = EventRuleView.PropertyCode)
        ' Only cluster and property are filtered in the query. The date window is applied in
        ' memory, so every holiday for the property is read.
        For Each PublicHoliday As PublicHoliday In PublicHolidaysQry
            If PublicHoliday.StartDate > FutureEndDate Then
                Continue For
            ElseIf PublicHoliday.StartDate < Today Then
                Continue For
            End If
            Dim EventView As New Entities.Extensions.Views.HR.Event.Event
            With EventView
                .ClusterCode = EventRuleView.ClusterCode
                .PropertyCode = EventRuleView.PropertyCode
                .EventTypeID = EventRuleView.EventTypeID
                .ReminderInterval = EventRuleView.ReminderInterval
                .RuleID = EventRuleView.RuleID
                ' The holiday's start date also serves as the event's expiry.
                .ExpiryDate = PublicHoliday.StartDate
                .EventDetails = GetEventDetails({"EventDate"}, {PublicHoliday.StartDate.ToString("dd/MM/yyyy")})
            End With
            Res.Add(EventView)
        Next
        Return Res
    End Function

    Private Function GetActiveEvents(ClusterCode As String, PropertyCode As String) As List(Of Entities.Extensions.Views.HR.Event.Event)
        Return (From EventView In CreateEventView(ClusterCode, PropertyCode) Where EventView.Enabled).ToList
    End Function

#End Region

End Class
End Namespace
