' Flattened view of an event rule merged with its event type. It is either created empty or filled
' by the second constructor from Entities.EventRule and Entities.EventType. The rule supplies the
' scope, gender, service, age and dependant criteria. The type supplies the vacation, document and
' checklist codes and the reminder interval.
Namespace Bayan.Entities.Extensions.Views.HR.Event

    ''' <summary>
    ''' عرض يعبر عن القاعدة
    ''' </summary>
    Public Class EventRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EventCategoryID As Integer
        Public Property RuleID As Integer
        Public Property EventTypeID As Integer
        Public Property RuleNumber As Integer
        Public Property GenderCode As String
        Public Property ServiceYears As Integer?
        '----------- سنوات الخدمة
        Public Property ServiceDays As Integer?
        '----------- أيام الخدمة
        Public Property VacationTypeCode As String
        Public Property OfficialDocumentTypeCode As Integer?
        Public Property DependantRelationCode As String
        Public Property DependantTypeCode As String
        Public Property EmploymentCheckListItemCode As Integer?
        Public Property Age As Integer?
        Public Property EventDays As Integer?
        Public Property ReminderInterval As Integer?
        ''' <summary>
        ''' The rule's event category, compared with the EventTypeIdentifiers.
        ''' </summary>
        Public Property Identifier As Integer
        Public Property NotificationDays As Integer?

        ''' <summary>
        ''' Leaves every property at its default: zero for the Integer ones, Nothing for strings and
        ''' nullable values.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds the view from a rule and the event type it applies to.
        ''' </summary>
        Public Sub New(Rule As Entities.EventRule, Type As Entities.EventType)
            ' Neither argument is checked, so passing Nothing for Rule or Type raises
            ' NullReferenceException when it is first read.
            ClusterCode = Rule.ClusterCode
            PropertyCode = Rule.PropertyCode
            EventCategoryID = Rule.EventCategoryID
            ' Identifier is a copy of the category, so both hold the same value after this
            ' constructor.
            Identifier = Rule.EventCategoryID
            RuleID = Rule.RuleID
            RuleNumber = Rule.RuleNumber
            GenderCode = Rule.GenderCode
            ServiceYears = Rule.ServiceYears
            ServiceDays = Rule.ServiceDays
            DependantRelationCode = Rule.DependantRelationCode
            DependantTypeCode = Rule.DependantTypeCode
            Age = Rule.Age
            EventDays = Rule.EventDays
            ' NotificationDays mirrors EventDays rather than coming from a separate source; for
            ' example, a rule with EventDays 30 yields NotificationDays 30.
            NotificationDays = Rule.EventDays
            EventTypeID = Type.EventTypeID
            VacationTypeCode = Type.VacationTypeCode
            OfficialDocumentTypeCode = Type.OfficialDocumentTypeCode
            EmploymentCheckListItemCode = Type.EmploymentCheckListItemCode
            ReminderInterval = Type.ReminderInterval
        End Sub
    End Class

End Namespace
