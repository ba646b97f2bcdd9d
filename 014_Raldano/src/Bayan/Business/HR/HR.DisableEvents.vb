' Builds the working data for HR event processing and turns off stored events that a caller no
' longer lists. PreparePopulateEmployeeNotificationVariables loads the property, its active
' events, the cluster's non-archived employees, their active roles, event rule notifications,
' admin units and system collections, and hands them back through ByRef parameters. DisableEvents
' compares the active events with the list it is given and disables the rest, along with their
' employee notifications. Changes are made on entities reached through the current property and
' are written by one SaveChanges call on the shared DataContext.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.MSSQL.Core
Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase

#Region "Event"
    ''' <summary>
    ''' Results go back only through the ByRef parameters. The three dictionaries are filled with
    ''' Add, so the caller must create them first, and a CollectionID that is already present raises
    ''' an exception.
    ''' </summary>
    Private Sub PreparePopulateEmployeeNotificationVariables(ByVal ClusterCode As String, _
        ByVal PropertyCode As String, _
        ByRef CurrentProperty As Entities.Property, _
        ByRef Employees As List(Of Employee), _
        ByRef AdminUnitsWithParents As List(Of AdminUnit), _
        ByRef SystemCollectionAdminUnits As Dictionary(Of Integer, List(Of SystemCollectionAdminUnit)), _
        ByRef SystemCollectionOccupations As Dictionary(Of Integer, List(Of SystemCollectionOccupation)), _
        ByRef RoleCollectionEmployeeRoles As Dictionary(Of Integer, List(Of SystemCollectionRole)), _
        ByRef EmployeesActiveRoles As List(Of EmployeeRole), _
        ByRef StoredEvents As List(Of Views.HR.Event.Event), _
        ByRef EventRuleNotifications As List(Of EventRuleNotification))
        Log.WriteEntry("Get active events", EventLogEntryType.Information)
        StoredEvents = Me.GetActiveEvents(ClusterCode, PropertyCode)
        Log.WriteEntry("Number of active events is : " + StoredEvents.Count.ToString, EventLogEntryType.Information)


        Log.WriteEntry("Get current property", EventLogEntryType.Information)
        ' Assumes the property exists, since the log line below reads its code and name straight
        ' away.
        CurrentProperty = Me.GetST.GetProperty(ClusterCode, PropertyCode)
        Log.WriteEntry("Current property is :" + CurrentProperty.PropertyCode + "|" + CurrentProperty.PropertyName, EventLogEntryType.Information)

        Dim ST = GetST()

        Log.WriteEntry("Prepare employee notification pre-requesite variables", EventLogEntryType.Information)

        'Get non archived employees
        Log.WriteEntry("Get non archived employees", EventLogEntryType.Information)
        ' Only the cluster code is passed, so these employees are not narrowed to the property.
        ' Role selection below narrows them instead.
        Dim EN As IQueryable(Of Employee) = Me.GetEmployeesByClusterCode(ClusterCode, False)
        Employees = EN.ToList
        Log.WriteEntry("Number of non archived employees is : " + Employees.Count.ToString, EventLogEntryType.Information)

        Log.WriteEntry("Get employees active roles for non archived employees", EventLogEntryType.Information)
        ' The join uses the EN query, not the Employees list. It keeps only active roles whose
        ' EmployeeNumber matches one of these employees, so roles of archived or unknown employees
        ' are dropped.
        EmployeesActiveRoles = (From E In EN Join R In Me.GetEmployeeActiveRoles(ClusterCode, PropertyCode) On E.EmployeeNumber Equals R.EmployeeNumber Select R).ToList
        Log.WriteEntry("Number of employees active roles is : " + EmployeesActiveRoles.Count.ToString, EventLogEntryType.Information)

        Log.WriteEntry("Get employee notifications", EventLogEntryType.Information)

        ' Prepare Employee notifications
        Dim EmployeesNotifications = Me.GetEmployeeNotificationsByPropertyCode(ClusterCode, PropertyCode).ToList
        Log.WriteEntry("Number of employee notifications is : " + EmployeesNotifications.Count.ToString, EventLogEntryType.Information)

        Log.WriteEntry("Get event rule notifications", EventLogEntryType.Information)
        EventRuleNotifications = ST.GetEventRuleNotificationsByPropertyCode(ClusterCode, PropertyCode).ToList
        Log.WriteEntry("Number of event rule notifications is : " + EventRuleNotifications.Count.ToString, EventLogEntryType.Information)

        Log.WriteEntry("Get admin units with parents", EventLogEntryType.Information)
        ' The result is stored as returned, without a ToList copy.
        AdminUnitsWithParents = ST.GetAdminUnitsWithParents(ClusterCode, PropertyCode, True)

        Log.WriteEntry("Get unit collections", EventLogEntryType.Information)
        ' The same lookup runs three times, once per collection type constant, and each result is
        ' then turned into a dictionary keyed by CollectionID.
        Dim UnitCollections = ST.GetSystemCollectionsByCollectionType(ClusterCode, Constants.SystemCollectionTypes.AdminUnits).ToList

        Log.WriteEntry("Get Occupation collections", EventLogEntryType.Information)
        Dim OccupationCollections = ST.GetSystemCollectionsByCollectionType(ClusterCode, Constants.SystemCollectionTypes.Occupations).ToList

        Log.WriteEntry("Get role collections", EventLogEntryType.Information)
        Dim RoleCollections = ST.GetSystemCollectionsByCollectionType(ClusterCode, Constants.SystemCollectionTypes.Roles).ToList

        'Create System Collection AdminUnit dictionary
        Log.WriteEntry("Create Dictionary(Of CollectionID, List(Of SystemCollectionAdminUnit))", EventLogEntryType.Information)
        For Each SC In UnitCollections
            ' Each value is a list copied from the collection's child items, so later changes to
            ' the list do not change the collection.
            SystemCollectionAdminUnits.Add(SC.CollectionID, SC.SystemCollectionAdminUnits.ToList)
        Next

        'Create System Collection Occupation dictionary
        Log.WriteEntry("Create Dictionary(Of CollectionID, List(Of SystemCollectionOccupation))", EventLogEntryType.Information)
        For Each SC In OccupationCollections
            SystemCollectionOccupations.Add(SC.CollectionID, SC.SystemCollectionOccupations.ToList)
        Next

        'Create Employee role dictionary for system collection
        Log.WriteEntry("Create Dictionary(Of CollectionID, List(Of SystemCollectionRole))", EventLogEntryType.Information)
        For Each SC In RoleCollections
            ' Same pattern as the two loops above, here for role collections.
            RoleCollectionEmployeeRoles.Add(SC.CollectionID.ToString, SC.SystemCollectionRoles.ToList)
        Next

    End Sub

    ''' <summary>
    ''' Disable Events
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property Code</param>
    ''' <param name="Events">Events to be disabled</param>
    Public Sub DisableEvents(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Events As List(Of Views.HR.Event.Event))

        Log.WriteEntry("Get active events", EventLogEntryType.Information)
        ' Active events are read again here instead of being taken from the caller, so the
        ' comparison always uses the current stored state.
        Dim StoredEvents As List(Of Views.HR.Event.Event) = Me.GetActiveEvents(ClusterCode, PropertyCode)
        Log.WriteEntry("Number of active events is : " + StoredEvents.Count.ToString, EventLogEntryType.Information)

        Log.WriteEntry("Get current property", EventLogEntryType.Information)
        Dim CurrentProperty As Entities.Property = Me.GetST.GetProperty(ClusterCode, PropertyCode)
        Log.WriteEntry("Current property is :" + CurrentProperty.PropertyCode + "|" + CurrentProperty.PropertyName, EventLogEntryType.Information)

        Dim EventsToUpdate = New List(Of [Event])
        Dim DisabledEventsCount As Integer = 0

        'Disable events that is not there in events to be disabled & exist in active events
        For Each E In StoredEvents
            ' Events lists the events to keep. A stored active event none of them matches by ID (cluster,
            ' property, event type, employee, dependant) gets disabled, so an empty list disables them all.
            If Not Events.Exists(Function(EL) EL.ID = E.ID) Then
                ' The entity to change is taken from the property's Events navigation collection,
                ' matched on EventID. When nothing matches, the event is skipped and not counted.
                Dim EV As [Event] = CurrentProperty.Events.Where(Function(EL) EL.EventID = E.EventID).FirstOrDefault
                If EV IsNot Nothing Then
                    ' Only in-memory entity state changes here. Nothing reaches the store until
                    ' SaveChanges below.
                    EV.Enabled = False
                    'Make all employee notification for the disabled event --> latest state = disable
                    For Each EmployeeNotification In EV.EmployeeNotifications
                        ' Every notification attached to the event is marked Disabled, so no
                        ' notification of a disabled event stays in another state.
                        EmployeeNotification.NotificationStateID = Enums.NotificationState.Disabled
                    Next
                    ' Counts only events that were actually found and changed.
                    DisabledEventsCount = DisabledEventsCount + 1
                End If
            End If
        Next

        ' A single SaveChanges commits every change made in the loop together. It is called even
        ' when nothing was disabled.
        Me.DataContext.SaveChanges()

        ' Example: active events A, B and C with only B passed in. A and C are disabled if both
        ' are found, and the message reports (2).
        If DisabledEventsCount > 0 Then
            Log.WriteEntry(String.Format("({0}) event(s) disabled successfully ", DisabledEventsCount), EventLogEntryType.Information)
        Else
            Log.WriteEntry("There is no events to disable", EventLogEntryType.Information)
        End If
    End Sub

    ''' <summary>
    ''' Get events
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property Code</param>
    ''' <param name="EventID">Event ID</param>
    ''' <returns>Event</returns>
    Private Function GetEvent(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventID As Integer) As [Event]

        ' A new persistence object is created over the same DataContext, so a returned entity is
        ' tracked by the context that SaveChanges commits.
        Dim EventsPrst As New EventPrst(DataContext)
        ' Matches on cluster, property and EventID. SingleOrDefault returns Nothing when there is
        ' no match and throws when more than one row matches.
        Return (From E In EventsPrst.GetAll() Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode And E.EventID = EventID).SingleOrDefault
    End Function

#End Region

End Class
End Namespace
