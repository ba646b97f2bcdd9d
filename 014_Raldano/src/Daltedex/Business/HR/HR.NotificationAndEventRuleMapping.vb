' Decides which employee notifications and event rules apply, and maps them into the view objects
' the HR manager returns. The checks split notifications by whether the event carries an employee
' number. The mapper builds a non-employee notification view from two other mapping helpers and
' from the event's employee record. The event-rule check compares a rule with an event type by
' category, and a companion mapper merges the two into a single rule view.
Imports Raldano.Daltedex.Base
#If Not NoExtensions Then
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views
#End If
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.MSSQL.Core
Imports System.Data.Entity
Imports Raldano.Daltedex.Interfaces.General

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Employee Module"

#Region "Events"

#Region "EmployeeNotifications"
#If Not NoExtensions Then
#If Not NoViews Then

    ''' <summary>
    ''' True only when the event's employee number is neither Nothing nor empty. It is the exact
    ''' complement of IsNonEmployeeNotification, so each notification matches exactly one of the two
    ''' checks.
    ''' </summary>
    Private Function IsEmployeeNotification(ByVal Notification As EmployeeNotification) As Boolean
        Return Not String.IsNullOrEmpty(Notification.Event.EmployeeNumber)
    End Function

#End If
#End If
#End Region

#Region "NonEmployeeNotifications"
#If Not NoExtensions Then
#If Not NoViews Then

    ''' <summary>
    ''' True when the employee number is Nothing or an empty string.
    ''' </summary>
    Private Function IsNonEmployeeNotification(ByVal Notification As EmployeeNotification) As Boolean
        Return String.IsNullOrEmpty(Notification.Event.EmployeeNumber)
    End Function

#If Not NoEntities Then

    ''' <summary>
    ''' This mapper is Private when entities are compiled in. Under NoEntities the same body is
    ''' exposed as Public.
    ''' </summary>
    Private Function MapNonEmployeeNotification(ByVal Notification As EmployeeNotification) As Views.HR.NonEmployeeNotification
#Else

    Public Function MapNonEmployeeNotification(ByVal Notification As EmployeeNotification) As Views.HR.NonEmployeeNotification
#End If
        ' The notification view and the basic event details come from separate mappers. The event
        ' date, the basic employee details and the event details are all taken from the second
        ' result.
        Dim NotificationView = MapEmployeeNotification(Notification)
        Dim NotificationBasics = MapEmployeeEventBasicDetails(Notification.Event)
        ' Every dotted path is dereferenced eagerly. Event.Employee and its EmployeeType,
        ' OccupationGrade (Grade and Occupation) and UnitOccupation.AdminUnit must all be
        ' non-Nothing, or a NullReferenceException is raised here.
        Dim EmployeeDetails As New Views.HR.EmployeeProfile.SummarizedMainDetails With _
                          {
            .EmployeeBasicDetails = NotificationBasics.EmployeeDetails,
            .EmployeeTypeCode = Notification.Event.Employee.EmployeeTypeCode,
            .EmployeeTypeName = Notification.Event.Employee.EmployeeType.EmployeeTypeName,
            .EmployeeTypeNameAlternate = Notification.Event.Employee.EmployeeType.EmployeeTypeNameAlternate,
            .GradeCode = Notification.Event.Employee.GradeCode,
            .GradeName = Notification.Event.Employee.OccupationGrade.Grade.GradeName,
            .GradeNameAlternate = Notification.Event.Employee.OccupationGrade.Grade.GradeNameAlternate,
            .OccupationCode = Notification.Event.Employee.OccupationCode,
            .OccupationName = Notification.Event.Employee.OccupationGrade.Occupation.OccupationName,
            .OccupationNameAlternate = Notification.Event.Employee.OccupationGrade.Occupation.OccupationNameAlternate,
            .UnitID = Notification.Event.Employee.UnitID,
            .UnitName = Notification.Event.Employee.UnitOccupation.AdminUnit.UnitName,
            .UnitNameAlternate = Notification.Event.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
            .StartDate = Notification.Event.Employee.StartDate,
            .TerminationDate = Notification.Event.Employee.TerminationDate}


        ' The basic employee details are stored twice: once inside EmployeeDetails and once
        ' directly on the result.
        Return New Views.HR.NonEmployeeNotification With {.Notification = NotificationView,
                                                          .EventDate = NotificationBasics.EventDate,
                                                          .EmployeeDetails = EmployeeDetails,
                                                          .EmployeeBasicDetails = NotificationBasics.EmployeeDetails,
                                                          .EventDetails = NotificationBasics.EventDetails}
    End Function

#End If
#End If
#End Region

#Region "EventRules"


#If Not NoExtensions Then
#If Not NoViews Then
    ''' <summary>
    ''' VB And binds tighter than Or, and both evaluate every operand. The result is true only when
    ''' the rule's category equals the type's category and one of these holds. For category 2, the
    ''' rule's document code is Nothing or equals the type's. For category 8, the rule's vacation
    ''' code is Nothing or equals the type's. Any other category needs nothing more.
    ''' </summary>
    Private Function IsELRRestricted(ByVal EventRule As EventRule, ByVal EventType As EventType) As Boolean
        ' Example: the type has category 8 and vacation code X. A rule in category 8 with vacation
        ' code X or Nothing gives True. A rule with vacation code Y gives False. A rule in
        ' category 2 gives False.
        Dim Result = ((EventType.EventCategoryID = 2 And EventRule.OfficialDocumentTypeCode = EventType.OfficialDocumentTypeCode) Or
                      (EventType.EventCategoryID = 2 And EventRule.OfficialDocumentTypeCode Is Nothing Or
                       EventType.EventCategoryID = 8 And EventRule.VacationTypeCode Is Nothing Or
                       Not EventType.EventCategoryID = 2 And Not EventType.EventCategoryID = 8) Or
                      (EventType.EventCategoryID = 8 And EventRule.VacationTypeCode = EventType.VacationTypeCode)) And
                     EventRule.EventCategoryID = EventType.EventCategoryID

        ' The expression is a nullable Boolean. Any comparison that yields Nothing and leaves the
        ' outcome undecided becomes False here.
        Return Result.GetValueOrDefault()

    End Function

#If Not NoEntities Then

    ''' <summary>
    ''' Public under NoEntities, as with MapNonEmployeeNotification.
    ''' </summary>
    Private Function MapELR(ByVal EventRule As EventRule, ByVal EventType As EventType) As Views.HR.Event.EventRule
#Else

    Public Function MapELR(ByVal EventRule As EventRule, ByVal EventType As EventType) As Views.HR.Event.EventRule
#End If

        ' Category, type ID, vacation, document and checklist codes and the reminder interval come
        ' from the event type. Every other field comes from the rule.
        Return New Views.HR.Event.EventRule With _
        {.ClusterCode = EventRule.ClusterCode, _
         .PropertyCode = EventRule.PropertyCode, _
         .RuleID = EventRule.RuleID, _
         .EventCategoryID = EventType.EventCategoryID, _
         .EventTypeID = EventType.EventTypeID, _
         .RuleNumber = EventRule.RuleNumber, _
         .GenderCode = EventRule.GenderCode, _
         .ServiceYears = EventRule.ServiceYears, _
         .ServiceDays = EventRule.ServiceDays, _
         .VacationTypeCode = EventType.VacationTypeCode, _
         .OfficialDocumentTypeCode = EventType.OfficialDocumentTypeCode, _
         .EmploymentCheckListItemCode = EventType.EmploymentCheckListItemCode, _
         .DependantRelationCode = EventRule.DependantRelationCode, _
         .DependantTypeCode = EventRule.DependantTypeCode, _
         .Age = EventRule.Age, _
         .EventDays = EventRule.EventDays, _
         .ReminderInterval = EventType.ReminderInterval}


    End Function


#End If
#End If
#End Region

#End Region

#End Region
#Region "Profile"

#Region "Employee Profile"

#If Not NoExtensions Then
#If Not NoViews Then

#Region "Personal Docs"

#Region "Attachments"

#End Region

#Region "Documents"

#End Region

#End Region

#Region "Employee Guarantors"


#End Region

#Region "Employee Dependants"


#End Region

#Region "Bank Account"

#End Region
#Region "Account Holder"

#End Region

#End If
#End If

#End Region

#End Region

#Region "Properties"



#End Region
End Class
End Namespace
