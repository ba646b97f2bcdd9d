' Inserts new HR event records for one cluster and property from a list of candidate events,
' skipping candidates that match an event already loaded, and attaches each new event's employee
' notification recipients before saving. CreateEventView reads stored events for a cluster and
' property through EventPrst on the shared DataContext and projects them into event view objects.
' InsertEvents first calls PreparePopulateEmployeeNotificationVariables, and every later step
' relies on that call filling PropertyUnit, Events, EventsRuleNotification and the employee, admin
' unit, occupation and role data. The new entities are attached through PropertyUnit.Events, and
' one SaveChanges call after the loop writes them with their notifications.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Base.Common
Imports Raldano.Bayan.Base.Config
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Collections
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Employee
Imports Raldano.Bayan.Entities.Extensions.Views.ST.Documents
Imports Raldano.Bayan.Entities.Extensions.Views.TK
Imports Raldano.Bayan.Entities.Extensions.Views.TK.Roster
Imports Raldano.Bayan.Entities.Views.TK.Roster
Imports Raldano.Bayan.Persistence
Imports Raldano.Core.Framework.Email
Imports Raldano.Core.Framework.MailMessage
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Bayan.Business.TK.Templating
Imports Raldano.Bayan.Interfaces.TK
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports Raldano.Core.Framework.Security
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions.Intrfaces
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR
Partial Public Class HR

#Region "Query"

    ''' <summary>
    ''' Keeps only events whose ClusterCode and PropertyCode both match, and takes EventCategoryID
    ''' through the EventType navigation rather than from the event row. Because the result is an
    ''' IQueryable, the query runs only when the caller enumerates it.
    ''' </summary>
    Private Function CreateEventView(ClusterCode As String, PropertyCode As String) As IQueryable(Of Raldano.Bayan.Entities.Extensions.Views.HR.[Event].[Event])
        ' Built on the class's DataContext, so the events it reads come through the same context
        ' that InsertEvents later saves.
        Dim EventPersistance As New EventPrst(DataContext)
        Return (From E As Raldano.Bayan.Entities.[Event] In EventPersistance.GetAll() Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode Select New Raldano.Bayan.Entities.Extensions.Views.HR.[Event].[Event]() With _
               {
                    .ClusterCode = E.ClusterCode,
                    .PropertyCode = E.PropertyCode,
                    .EmployeeNumber = E.EmployeeNumber,
                    .EventID = E.EventID,
                    .DependantNumber = E.DependantNumber,
                    .EventCategoryID = E.EventType.EventCategoryID,
                    .EventTypeID = E.EventTypeID,
                    .ExpiryDate = E.ExpiryDate,
                    .Enabled = E.Enabled
               })
    End Function

#End Region

    ''' <summary>
    '''     This function will insert the events into the database (if needed)
    ''' </summary>
    ''' <remarks>
    '''     What is special about this function that the insert process is done through EF, so we need to
    '''     track the objects that we have created in the EF Query, so we must process everything then we call the
    '''     save method once
    ''' </remarks>
    Public Sub InsertEvents(ClusterCode As String, PropertyCode As String,
                            PossibleEvents As List(Of Raldano.Bayan.Entities.Extensions.Views.HR.[Event].[Event])
                           )
        '----------------------------------------------------------------------------------------------------------------------
        Dim PropertyUnit As Raldano.Bayan.Entities.[Property] = Nothing
        ' These start as Nothing, and the loop below dereferences Events, EventsRuleNotification
        ' and PropertyUnit without checks, so they must come back filled from the preparation
        ' call.
        Dim Employees As List(Of Raldano.Bayan.Entities.Employee) = Nothing
        Dim AdminUnits As List(Of AdminUnit) = Nothing
        ' The three lookups start empty here, are handed to the preparation call, and are then
        ' passed unchanged to GetNotificationRecipients for every candidate.
        Dim AdminUnitsLookups As New Dictionary(Of Integer, List(Of SystemCollectionAdminUnit))
        Dim OccupationLookups As New Dictionary(Of Integer, List(Of SystemCollectionOccupation))
        Dim TitleRoleLookups As New Dictionary(Of Integer, List(Of SystemCollectionRole))
        Dim OccupationLevel As List(Of EmployeeRole) = Nothing
        Dim EventsRuleNotification As List(Of EventRuleNotification) = Nothing
        Dim Events As List(Of Raldano.Bayan.Entities.Extensions.Views.HR.[Event].[Event]) = Nothing
        Dim EmployeeNotification As List(Of EmployeeNotification)

        ' Must run before the loop, since it supplies every collection the duplicate check and the
        ' recipient resolution read.
        PreparePopulateEmployeeNotificationVariables(ClusterCode, PropertyCode,
                                                     PropertyUnit, Employees, AdminUnits,
                                                     AdminUnitsLookups, OccupationLookups,
                                                     TitleRoleLookups, OccupationLevel,
                                                     Events, EventsRuleNotification
                                                    )
        '----------------------------------------------------------------------------------------------------------------------
        EmployeeNotification = New List(Of EmployeeNotification)
        '----------------------------------------------------------------------------------------------------------------------
        Log.WriteEntry("Apply event rule notifications on each active event to determine who are recipients for each event")
        '----------------------------------------------------------------------------------------------------------------------
        Dim ActiveEventsCount As Integer = 0
        ' Both counters only feed the closing log message.
        Dim InsertEmpNotifCount As Integer = 0
        For Each PossibleEvent As Raldano.Bayan.Entities.Extensions.Views.HR.[Event].[Event] In PossibleEvents
            ' A candidate counts as existing when cluster, property, event type, employee and
            ' dependant all match. Nullable.Equals treats two Nothing dependant numbers as equal,
            ' so a stored event of type 5 for employee E1 with no dependant blocks a matching
            ' candidate, while a candidate of type 5 for E1 with dependant 2 is still inserted.
            ' Enabled and ExpiryDate are not compared. Events is not updated in this loop, so two
            ' identical candidates in PossibleEvents both pass the check.
            If Not Events.Exists(Function(E As Raldano.Bayan.Entities.Extensions.Views.HR.[Event].[Event]) E.ClusterCode = ClusterCode AndAlso _
                                     E.PropertyCode = PropertyCode AndAlso _
                                     E.EventTypeID = PossibleEvent.EventTypeID AndAlso _
                                     E.EmployeeNumber = PossibleEvent.EmployeeNumber AndAlso _
                                     Nullable.Equals(E.DependantNumber, PossibleEvent.DependantNumber) _
                                ) Then
                '----------------------------------------------------------------------------------------------------------
                Dim EME As New Raldano.Bayan.Entities.[Event]

                ' Within this block the rule notifications are chosen by the candidate's RuleID,
                ' not its EventTypeID. The recipients returned by GetNotificationRecipients become
                ' the event's EmployeeNotifications, so they are saved together with the event,
                ' and their count is added to InsertEmpNotifCount.
                With EME
                    .ClusterCode = ClusterCode
                    .PropertyCode = PropertyCode
                    .EventTypeID = PossibleEvent.EventTypeID
                    .EmployeeNumber = PossibleEvent.EmployeeNumber
                    .DependantNumber = PossibleEvent.DependantNumber

                    ' The expiry date is copied only when the candidate has one; otherwise the
                    ' entity keeps its default value.
                    If PossibleEvent.ExpiryDate IsNot Nothing Then
                        .ExpiryDate = PossibleEvent.ExpiryDate.Value
                    End If

                    ' Every inserted event starts enabled, whatever the candidate's Enabled value.
                    .Enabled = True
                    .EventDetails = PossibleEvent.EventDetails
                    '----------------------------------------------------------------------------------------------------------
                    Dim TypeRuleNotifications As List(Of EventRuleNotification) = EventsRuleNotification _
                                                                .Where(Function(EvR As EventRuleNotification) _
                                                                               EvR.RuleID = PossibleEvent.
                                                                                                 RuleID
                                                                      ).ToList()
                    '----------------------------------------------------------------------------------------------------------
                    .EmployeeNotifications = GetNotificationRecipients(Employees, OccupationLevel,
                                                                       AdminUnits, TypeRuleNotifications,
                                                                       AdminUnitsLookups,
                                                                       OccupationLookups,
                                                                       TitleRoleLookups, PossibleEvent
                                                                      ).ToList
                    '----------------------------------------------------------------------------------------------------------
                    InsertEmpNotifCount = InsertEmpNotifCount + .EmployeeNotifications.Count

                End With
                '----------------------------------------------------------------------------------------------------------
                ActiveEventsCount = ActiveEventsCount + 1

                ' Adding to the property's Events collection is what brings the new entity and its
                ' notifications under the context's tracking, so nothing is written until the
                ' SaveChanges below.
                PropertyUnit.Events.Add(EME)
            End If
        Next
        '-------------------------------------------------------------------------------------------------------------------
        DataContext.SaveChanges()
        ' SaveChanges above runs even when no candidate was new, and this check only picks the log
        ' message.
        If ActiveEventsCount > 0 Then
            Log.WriteEntry(String.Format("({0}) event(s) insert successfully with ({1}) employee notification(s)",
                                         ActiveEventsCount, InsertEmpNotifCount)
                          )
        Else
            ' Logged when every candidate matched an existing event or PossibleEvents was empty.
            Log.WriteEntry("There is no events to insert")
        End If
        '-------------------------------------------------------------------------------------------------------------------
    End Sub

End Class
End Namespace
