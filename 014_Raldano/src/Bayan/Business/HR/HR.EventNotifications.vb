Imports Raldano.Bayan.Entities.Extensions.Views.HR.Event
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities
Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements Interfaces.HR.IHR

#Region "Check Occurred Events Notification"

#Region "Private Helper Methods"

    ''' <summary>
    ''' Apply event rule notifications on single event to determine who are recipients for each rule
    ''' </summary>
    ''' <param name="Employees">List of employees </param>
    ''' <param name="EmployeesRoles">List of employees roles codes</param>
    ''' <param name="AdminUnitsWithParents">The struture for all admin units </param>
    ''' <param name="Rules">List of rules created for single event </param>
    ''' <param name="SystemCollectionAdminUnits">Contain the system collection admin units codes and the appropriate admin units codes </param>
    ''' <param name="SystemCollectionOccupations">Contain the system collection Occupations codes and the appropriate Occupations codes</param>
    ''' <param name="EmployeeRoles">Contain the system collection roles codes and the appropriate roles codes</param>
    ''' <returns>List of employeeNotifications</returns>
    Private Function GetNotificationRecipients(ByRef Employees As List(Of Employee), ByRef EmployeesRoles As List(Of EmployeeRole), ByRef AdminUnitsWithParents As List(Of AdminUnit), ByRef Rules As List(Of EventRuleNotification), ByRef SystemCollectionAdminUnits As Dictionary(Of Integer, List(Of SystemCollectionAdminUnit)), ByRef SystemCollectionOccupations As Dictionary(Of Integer, List(Of SystemCollectionOccupation)), ByRef EmployeeRoles As Dictionary(Of Integer, List(Of SystemCollectionRole)), NewEvent As Views.HR.Event.Event) As List(Of EmployeeNotification)

        Log.WriteEntry("Apply event rule notifications on single event to determine who are recipients for each rule")

        Dim AllEmployeesNotifications As New List(Of EmployeeNotification)
        Dim RuleEmployeesRoles As List(Of EmployeeRole)
        Dim SystemCollectionRoles As List(Of SystemCollectionRole)
        Dim SystemCollectionAdminUnitsbyRule As List(Of SystemCollectionAdminUnit)
        Dim SystemCollectionOccupationsByRule As List(Of SystemCollectionOccupation)

        For Each Rule In Rules
            'filter  employees roles by  recipient propertyCode 
            Log.WriteEntry("filter  employees roles by recipient propertyCode of notification rule")
            ' Only roles held at the rule's recipient property are passed on, so the same
            ' employee's roles at other properties are ignored for this rule.
            RuleEmployeesRoles = EmployeesRoles.Where(Function(empRole) empRole.RolePropertyCode = Rule.RecipientPropertyCode).ToList()
            Log.WriteEntry("Number of employees roles by recipient propertyCode of notification rule is : " & RuleEmployeesRoles.Count.ToString())

            ' New lists are made for every rule so that one rule's collections never carry into
            ' the next rule's recipient lookup.
            SystemCollectionAdminUnitsbyRule = New List(Of SystemCollectionAdminUnit)
            SystemCollectionOccupationsByRule = New List(Of SystemCollectionOccupation)
            SystemCollectionRoles = New List(Of SystemCollectionRole)

            ' Nullable ids are checked before ContainsKey. An unset id, or an id with no loaded
            ' collection, leaves this rule's list empty and does not throw.
            If ((Rule.RecipientUnitCollectionID IsNot Nothing) AndAlso (SystemCollectionAdminUnits.ContainsKey(Rule.RecipientUnitCollectionID))) Then
                SystemCollectionAdminUnitsbyRule.AddRange(SystemCollectionAdminUnits.Item(Rule.RecipientUnitCollectionID))
            End If

            If ((Rule.RecipientOccupationCollectionID IsNot Nothing) AndAlso (SystemCollectionOccupations.ContainsKey(Rule.RecipientOccupationCollectionID))) Then
                SystemCollectionOccupationsByRule.AddRange(SystemCollectionOccupations.Item(Rule.RecipientOccupationCollectionID))
            End If

            ' The role collection is applied only when the rule also has a RecipientRoleID. A
            ' collection id alone adds no roles.
            If ((Rule.RecipientRoleID IsNot Nothing) AndAlso (Rule.RecipientRoleCollectionID IsNot Nothing) AndAlso (EmployeeRoles.ContainsKey(Rule.RecipientRoleCollectionID))) Then
                SystemCollectionRoles.AddRange(EmployeeRoles.Item(Rule.RecipientRoleCollectionID))
            End If

            Log.WriteEntry("Get notification recipients by rule")

            AllEmployeesNotifications.AddRange(GetNotificationRecipientsByRule(Employees, RuleEmployeesRoles, AdminUnitsWithParents, Rule, SystemCollectionAdminUnitsbyRule, SystemCollectionOccupationsByRule, SystemCollectionRoles, NewEvent))
        Next

        Dim DistinctEmployeeNotifications As New List(Of EmployeeNotification)
        For Each EmployeeNot In AllEmployeesNotifications
            ' Duplicates are keyed on cluster, property, employee number and StartDate, not
            ' EventID. The first notification met for an employee and date is kept and later ones
            ' are dropped, so rule order decides which one survives. Each check
            ' scans the whole kept list.
            If Not DistinctEmployeeNotifications.Any(Function(e) e.ClusterCode = EmployeeNot.ClusterCode AndAlso
                                                         e.PropertyCode = EmployeeNot.PropertyCode AndAlso
                                                         e.EmployeeNumber = EmployeeNot.EmployeeNumber AndAlso
                                                         e.StartDate = EmployeeNot.StartDate) Then
                DistinctEmployeeNotifications.Add(EmployeeNot)
            End If
        Next

        Return DistinctEmployeeNotifications

    End Function

    ''' <summary>
    ''' Create an employeenNotification
    ''' </summary>
    ''' <param name="Employee">contain the recipeint of employeenNotification</param>
    ''' <param name="NewEvent">set the event </param>
    ''' <param name="StartDate">set the recipient date</param>
    ''' <returns>employeeNotification instance</returns>
    Private Function CreateEmployeeNotification(ByRef Employee As Employee, NewEvent As Views.HR.Event.Event,
                                                StartDate As Date) As List(Of EmployeeNotification)
        Dim AllEmployeeNotifications As New List(Of EmployeeNotification)
        ' One notification is built for each reminder date returned from StartDate up to the
        ' event's expiry. If no dates are returned, the list is empty.
        Dim remainderDates = GetST.GetEmployeeNotificationRemainderDates(StartDate, NewEvent.ExpiryDate, NewEvent.ReminderInterval)
        Dim employeeNot As EmployeeNotification
        Dim reminder As Date

        Log.WriteEntry("Number of remainder dates for event with id:" + NewEvent.EventID.ToString + " is " + remainderDates.Count.ToString())

        For Each reminder In remainderDates
            employeeNot = New EmployeeNotification()
            With employeeNot
                .ClusterCode = Employee.ClusterCode
                .PropertyCode = Employee.PropertyCode
                .EmployeeNumber = Employee.EmployeeNumber
                .EventPropertyCode = NewEvent.PropertyCode
                .EventID = NewEvent.EventID
                .StartDate = reminder
                .NotificationMethodID = 1
                .NotificationStateID = 1
            End With
            AllEmployeeNotifications.Add(employeeNot)
        Next
        Return AllEmployeeNotifications
    End Function

    ''' <summary>
    ''' Returns the employees reporting to from the given ist of empoyees
    ''' </summary>
    ''' <param name="Employees">The List of employees</param>
    ''' <returns>List of Employees</returns>
    Private Function GetEmployeesReportingTo(Employees As List(Of Employee)) As List(Of Employee)

        Dim AllEmployeesReportingTo = New List(Of Employee)
        For Each item In Employees
            ' The results are not deduplicated. Someone who is reported to by several of the given
            ' employees appears once for each of them.
            Dim employeeReportingTo As List(Of Employee) = GetEmployeeReportingTo(item.ClusterCode, item.PropertyCode, item.EmployeeNumber).ToList()
            If employeeReportingTo.Count > 0 Then
                AllEmployeesReportingTo.AddRange(employeeReportingTo)
            End If
        Next

        Return AllEmployeesReportingTo
    End Function

    ''' <summary>
    ''' the general notifications are for events which havenot generated their details, and ther is no record description(just date)
    ''' </summary>
    ''' <param name="EventEntity">set the event</param>
    ''' <param name="RecordDescriptionAlternate">record description in secondary lanuage </param>
    ''' <returns>record description </returns>
    Private Function GetGeneralNotificationRecordDescription(EventEntity As Entities.Event, ByRef RecordDescriptionAlternate As String)
        Dim xmlDoc As New Xml.XmlDocument()
        ' Clearing the resolver stops LoadXml from fetching any external DTD or entity that the
        ' event details refer to.
        xmlDoc.XmlResolver = Nothing
        Dim EventDate As Date
        Dim PublicHoliday As PublicHoliday
        Dim RecordDescription = ""
        ' Events outside the public holiday category always get an empty description.
        If (EventEntity.EventType.EventCategoryID = Constants.EventCategories.PublicHoliday) Then

            xmlDoc.LoadXml(EventEntity.EventDetails)
            ' Only the first EventDate element is read. If it is missing or has no text, no
            ' holiday lookup is made and the description stays empty.
            Dim eventDateNode As Xml.XmlNode = xmlDoc.GetElementsByTagName("EventDate").Item(0)
            If ((eventDateNode IsNot Nothing) AndAlso (eventDateNode.FirstChild IsNot Nothing)) Then
                ' CDate parses the node text with the current culture and throws if the text is
                ' not a date. The same text can therefore give a different date on a machine with
                ' other regional settings.
                EventDate = CDate(RecordDescription + eventDateNode.FirstChild.Value)

                PublicHoliday = GetST.GetPublicHoliday(EventEntity.ClusterCode, EventEntity.PropertyCode, EventDate)
                ' If no holiday is stored for that date, the description stays empty.
                If (PublicHoliday IsNot Nothing) Then
                    RecordDescription = PublicHoliday.Description
                    RecordDescriptionAlternate = PublicHoliday.DescriptionAlternate
                End If

            End If
        End If
        Return RecordDescription
    End Function

#End Region


#End Region

#Region "Employee Notification Processing"

#Region "Query"

    ''' <summary>
    ''' Get employee notifications associated with certain property 
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code</param>
    ''' <param name="PropertyCode">Property Code</param>
    ''' <returns>List of Employee Notifications </returns>
    ''' <remarks>State is not closed</remarks>
    Private Function GetNotClosedEmployeeNotifications(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeNotification)
        ' This returns a deferred query. The state filter runs in the database only when the
        ' result is enumerated.
        Return Me.GetEmployeeNotifications(ClusterCode, PropertyCode).Where(Function(Employee) Employee.NotificationStateID <> Constants.NotificationStates.Closed)
    End Function

    ''' <summary>
    ''' Get employee notifcation according to property code 
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code</param>
    ''' <param name="PropertyCode">Property Code</param>
    ''' <returns>List of employee notifications </returns>
    Private Function GetEmployeeNotifications(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeNotification)
        ' The query is built on the current DataContext and nothing runs until it is enumerated.
        Return New Persistence.DBContext.EmployeeNotificationPrst(DataContext).GetAll.Where(Function(Employee) Employee.ClusterCode = ClusterCode And Employee.PropertyCode = PropertyCode)
    End Function

    ''' <summary>
    ''' Get employee notifications according to Notification Property Code and notification recipient
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code</param>
    ''' <param name="PropertyCode">Property Code</param>
    ''' <returns>List of Employee Notifications </returns>
    Private Function GetEmployeeNotificationsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeNotification)
        Return Me.GetEmployeeNotifications(ClusterCode, PropertyCode).Where(Function(EmployeeNot) EmployeeNot.ClusterCode = ClusterCode And EmployeeNot.PropertyCode = PropertyCode)
    End Function

#End Region

#End Region

#Region "Events Processing"

    ''' <summary>
    ''' Get the possible events of a property, insert them and disable the old ones
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code</param>
    ''' <param name="PropertyCode">Property Code</param>
    Public Sub ProcessEvents(ClusterCode As String, PropertyCode As String) Implements Interfaces.HR.IHR.ProcessEvents
        Log.WriteEntry("Get possible events", 1)
        Dim PossibleEvents = GetPossibleEvents(ClusterCode, PropertyCode)
        Log.WriteEntry("Insert events", 1)
        ' Insertion and disabling both use the same PossibleEvents list. Inserting first means the
        ' new set exists before the events missing from it are disabled.
        InsertEvents(ClusterCode, PropertyCode, PossibleEvents)
        Log.WriteEntry("Disable events", 1)
        DisableEvents(ClusterCode, PropertyCode, PossibleEvents)
    End Sub

#End Region

End Class
End Namespace
