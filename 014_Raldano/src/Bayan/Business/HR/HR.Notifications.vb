' Builds the notification lists that one employee sees, lets callers close chosen notifications,
' and runs a periodic pass that expires or sends pending ones. Both view methods read the same
' filtered rows through GetEmployeeNotificationsForEmployee and build their text through
' GetNotificationDescription. The dismiss methods look each row up again by its key and event ID,
' then commit the whole batch with one SaveChanges call. State 4 is the closed state: the read
' filter tests for it, and both the dismiss methods and the state pass write it.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Notification
Imports Raldano.Bayan.Entities.Extensions.Views.TK

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR


#Region "Notification"

#Region "Employee Notification"

    ''' <summary>
    ''' The result is a deferred query, so the cluster filter runs only when the caller enumerates
    ''' it.
    ''' </summary>
    Public Function GetRolesByClusterCode(ClusterCode As String) As IQueryable(Of Entities.Role) Implements IHR.GetRolesByClusterCode
        Return (New Persistence.DBContext.RolePrst(DataContext)).GetAll().Where(Function(R) R.ClusterCode = ClusterCode)
    End Function

    ''' <summary>
    ''' Returns one view per notification row, with cluster, property, employee and event fields,
    ''' plus a text description in both the main and the alternate language.
    ''' </summary>
    Public Function GetEmployeeNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of Entities.Extensions.Views.HR.Notification.Employee) Implements IHR.GetEmployeeNotificationsView
        ' One variable is shared by every row. GetNotificationDescription writes to it ByRef in
        ' the Let clause, and the Select reads it straight after for the same row. Each row must
        ' be projected before the next one is described, or rows would get each other's alternate
        ' text.
        Dim DescriptionAlternate As String = ""
        ' AsEnumerable moves the rest of the query into memory, so the Let calls run as ordinary
        ' code for each row instead of inside the database query.
        Return (From Notification In GetEmployeeNotificationsForEmployee(ClusterCode, PropertyCode, EmployeeNumber, IsRead).AsEnumerable()
                Let Description = GetNotificationDescription(Notification.Event.EventType, Notification.Event.EventDetails, Notification.Event.DependantNumber, DescriptionAlternate)
                Let EmployeeProfileView = GetEmployeeProfileSummarizedMainDetailsView(Notification.ClusterCode, Notification.PropertyCode, Notification.EmployeeNumber)
                Select New Entities.Extensions.Views.HR.Notification.Employee With
                     {.ClusterCode = Notification.ClusterCode, .ClusterName = Notification.Property.Cluster.ClusterName,
                      .PropertyCode = Notification.PropertyCode, .PropertyName = Notification.Property.PropertyName,
                      .EmployeeNumber = Notification.EmployeeNumber, .EmployeeName = Notification.Employee.FullName, .EmployeeNameAlternate = Notification.Employee.FullNameAlternate, .EmployeePictureUrl = Notification.Employee.PictureUrl,
                      .EventID = Notification.EventID, .EventTypeID = Notification.Event.EventTypeID,
                      .Description = Description, .DescriptionAlternate = DescriptionAlternate,
                      .EventDetails = Notification.Event.EventDetails, .NotificationTypeID = Notification.NotificationTypeID}).ToList()
    End Function

    ''' <summary>
    ''' Uses the same row filter and description logic as GetEmployeeNotificationsView, but the
    ''' result has no picture URL and no profile lookup.
    ''' </summary>
    Public Function GetGeneralNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of General) Implements IHR.GetGeneralNotificationsView
        Dim Description As String = ""
        Dim DescriptionAlternate As String = ""
        Return (From Notification In GetEmployeeNotificationsForEmployee(ClusterCode, PropertyCode, EmployeeNumber, IsRead).AsEnumerable()
                Let NotificationDescription = GetNotificationDescription(Notification.Event.EventType, Notification.Event.EventDetails, Notification.Event.DependantNumber, DescriptionAlternate)
                Select New General With
                     {.ClusterCode = Notification.ClusterCode, .ClusterName = Notification.Property.Cluster.ClusterName,
                      .PropertyCode = Notification.PropertyCode, .PropertyName = Notification.Property.PropertyName,
                      .EmployeeNumber = Notification.EmployeeNumber, .EmployeeName = Notification.Employee.FullName, .EmployeeNameAlternate = Notification.Employee.FullNameAlternate,
                      .EventID = Notification.EventID, .EventTypeID = Notification.Event.EventTypeID, .NotificationTypeID = Notification.NotificationTypeID,
                      .Description = NotificationDescription, .DescriptionAlternate = DescriptionAlternate, .EventDetails = Notification.Event.EventDetails}).ToList()
    End Function

    ''' <summary>
    ''' Closes each listed notification by setting state 4. All rows get one shared ClosedOn time,
    ''' and changes are committed once after the loop.
    ''' </summary>
    Public Sub DismissEmployeeNotifications(EmployeeNotifications As List(Of Entities.Extensions.Views.HR.Notification.Employee)) Implements IHR.DismissEmployeeNotifications
        Dim CurrentDateTime As DateTime = Now
        For Each EmpNotfication In EmployeeNotifications
            ' If no row matches the key and event ID, the lookup returns Nothing and the next line
            ' throws. SaveChanges is then never reached for the batch.
            Dim EmployeeNotification As Entities.EmployeeNotification = GetEmployeeNotification(EmpNotfication.ClusterCode, EmpNotfication.PropertyCode, EmpNotfication.EmployeeNumber, EmpNotfication.EventID)
            EmployeeNotification.ClosedOn = CurrentDateTime
            EmployeeNotification.NotificationStateID = 4
            Dim EmployeeNotificationPrst As New Persistence.DBContext.EmployeeNotificationPrst(DataContext)
            EmployeeNotificationPrst.Update(EmployeeNotification, False)
        Next
        ' One commit for all rows, so a successful call closes either the whole list or, if it
        ' throws earlier, none of it through this call.
        SaveChanges(True)
    End Sub

    ''' <summary>
    ''' Same steps as DismissEmployeeNotifications, applied to the general view objects.
    ''' </summary>
    Public Sub DismissGeneralNotifications(GeneralNotifications As List(Of Entities.Extensions.Views.HR.Notification.General)) Implements IHR.DismissGeneralNotifications
        Dim CurrentDateTime As DateTime = Now
        For Each Generalnotfication In GeneralNotifications
            Dim GeneralNotification As Entities.EmployeeNotification = GetEmployeeNotification(Generalnotfication.ClusterCode, Generalnotfication.PropertyCode, Generalnotfication.EmployeeNumber, Generalnotfication.EventID)
            GeneralNotification.ClosedOn = CurrentDateTime
            GeneralNotification.NotificationStateID = 4
            Dim EmployeeNotificationPrst As New Persistence.DBContext.EmployeeNotificationPrst(DataContext)
            EmployeeNotificationPrst.Update(GeneralNotification, False)
        Next
        SaveChanges(True)
    End Sub
    ''' <summary>
    ''' For every notification not yet closed in the cluster and property, first checks expiry, then
    ''' checks whether it is due to be sent. Closing takes priority over sending.
    ''' </summary>
    Public Sub UpdateEmployeeNotificationsState(ClusterCode As String, PropertyCode As String) Implements IHR.UpdateEmployeeNotificationsState
        Dim NotClosedEmployeeNotifications As List(Of EmployeeNotification) = GetNotClosedEmployeeNotifications(ClusterCode, PropertyCode).ToList()
        ' Today has no time part, so comparisons happen at midnight. A notification whose
        ' StartDate has a time later in the day counts as due only from the next day.
        Dim CurrentDate As DateTime = Today
        Entities.Extensions.Log.WriteEntry("CurrentDate :" & CurrentDate.ToString)
        ' The lifetime is read from notification method 1 only, and it applies to every
        ' notification here, whatever its own NotificationMethodID. If it is null, nothing
        ' expires.
        Dim NotificationLifetime As Integer? = GetST().GetNotificationMethod(ClusterCode, 1).NotificationLifetime
        If NotificationLifetime.HasValue Then
            Entities.Extensions.Log.WriteEntry("NotificationLifetime :" & NotificationLifetime.Value.ToString)
        Else
            Entities.Extensions.Log.WriteEntry("NotificationLifetime : Null")
        End If

        For Each EmpNotification In NotClosedEmployeeNotifications
            If NotificationLifetime.HasValue Then
                ' Example: a StartDate of day 10 at 00:00 with a lifetime of 7 gives day 17 at
                ' 00:00, so the run on day 17 closes it. With a lifetime of 0 and a start of day
                ' 10 at 15:00, closing happens on day 11.
                Dim EmployeeNotificationLifeTime As DateTime = DateAdd(DateInterval.Day, NotificationLifetime.Value, EmpNotification.StartDate)
                If CurrentDate >= EmployeeNotificationLifeTime Then
                    'Change State
                    EmpNotification.ClosedOn = CurrentDate
                    EmpNotification.NotificationStateID = 4
                    Entities.Extensions.Log.WriteEntry("EmployeeNotification for event id:" & EmpNotification.EventID.ToString & " change its state to closed")
                    ' Skips the send check, so a notification closed in this pass is never also
                    ' marked as sent.
                    Continue For
                End If
            End If

            ' Only pending rows (state 1) that have already started move to state 3. Only method 1
            ' is handled, and rows with other methods stay pending.
            If EmpNotification.NotificationStateID = 1 AndAlso EmpNotification.StartDate <= CurrentDate Then
                If EmpNotification.NotificationMethodID = 1 Then
                    EmpNotification.NotificationStateID = 3
                    EmpNotification.SentOn = CurrentDate
                    Entities.Extensions.Log.WriteEntry("EmployeeNotification for event id:" & EmpNotification.EventID.ToString & " change its state to Sent")
                End If
            End If
        Next
        ' The loop only edits the loaded objects; SaveChanges is called once for the whole batch.
        SaveChanges(True)
    End Sub

    Private Function GetEmployeeNotificationsForEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As IQueryable(Of EmployeeNotification)
        ' IsRead Nothing returns every state. True returns only closed rows (state 4). False
        ' returns all rows that are not closed.
        Return (New Persistence.DBContext.EmployeeNotificationPrst(DataContext)).GetAll().Where(Function(Employee) Employee.ClusterCode = ClusterCode AndAlso Employee.PropertyCode = PropertyCode AndAlso
                                          Employee.EmployeeNumber = EmployeeNumber AndAlso (Not IsRead.HasValue OrElse If(IsRead = True, Employee.NotificationStateID = 4, Employee.NotificationStateID <> 4)))
    End Function


    ''' <summary>
    ''' Builds the main text as its return value and the alternate text through the ByRef argument.
    ''' Both start from the event category names with a trailing space, and category-specific
    ''' details are then appended.
    ''' </summary>
    Private Function GetNotificationDescription(EventType As EventType, EventDetails As String, DependantNumber As Integer?, ByRef DescriptionAlternate As String)
        Dim Description As String
        Dim oXMLDoc As Xml.XmlDocument = New Xml.XmlDocument
        ' With no resolver, loading the XML cannot fetch external DTDs or entities.
        oXMLDoc.XmlResolver = Nothing
        Description = ""
        Description = EventType.EventCategory.EventCategoryName & " "
        DescriptionAlternate = EventType.EventCategory.EventCategoryNameAlternate & " "
        Select Case EventType.EventCategoryID
            ' For categories 2 and 8, the main text is replaced by a fixed English phrase, while
            ' the alternate text keeps the category's alternate name before the type name is
            ' appended.
            Case 2
                Description = "Document expiry "
                If EventType.OfficialDocumentTypeCode.HasValue AndAlso Not String.IsNullOrWhiteSpace(EventType.OfficialDocumentTypeCode) Then
                    Description = Description & EventType.OfficialDocumentType.DocumentTypeName
                    DescriptionAlternate = DescriptionAlternate & EventType.OfficialDocumentType.DocumentTypeNameAlternate
                End If
            Case 3

            Case 4

            Case 5
                ' EventDetails must be well-formed XML here; otherwise LoadXml throws and no
                ' description is returned.
                oXMLDoc.LoadXml(EventDetails)
                Dim xNode As Xml.XmlNode
                ' Takes the first element with this tag anywhere in the document and appends its
                ' first child's value. If the tag is missing or empty, nothing is appended. The
                ' same pattern is used for Age and ServiceYears.
                xNode = oXMLDoc.GetElementsByTagName("MedicalInsuranceDays").Item(0)
                If Not xNode Is Nothing AndAlso Not xNode.FirstChild Is Nothing Then
                    Description = Description & xNode.FirstChild.Value
                    DescriptionAlternate = DescriptionAlternate & xNode.FirstChild.Value
                End If

            Case 6
                oXMLDoc.LoadXml(EventDetails)
                Dim xNode As Xml.XmlNode
                xNode = oXMLDoc.GetElementsByTagName("Age").Item(0)
                If Not xNode Is Nothing AndAlso Not xNode.FirstChild Is Nothing Then
                    Description = Description & xNode.FirstChild.Value
                    DescriptionAlternate = DescriptionAlternate & xNode.FirstChild.Value
                End If
            Case 7
                oXMLDoc.LoadXml(EventDetails)
                Dim xNode As Xml.XmlNode
                xNode = oXMLDoc.GetElementsByTagName("ServiceYears").Item(0)
                If Not xNode Is Nothing AndAlso Not xNode.FirstChild Is Nothing Then
                    Description = Description & xNode.FirstChild.Value
                    DescriptionAlternate = DescriptionAlternate & xNode.FirstChild.Value
                End If
            Case 8
                Description = "Balance exceeding entitlement "
                If Not String.IsNullOrWhiteSpace(EventType.VacationTypeCode) Then
                    Description = Description & EventType.VacationType.VacationTypeName
                    DescriptionAlternate = DescriptionAlternate & EventType.VacationType.VacationTypeNameAlternate
                End If
        End Select
        ' Only the main text changes, and it is lowercased in full. For example, "Document expiry
        ' Passport" becomes "Dependant document expiry passport", while the alternate text stays
        ' as it was.
        If DependantNumber.HasValue Then
            Description = "Dependant " & Description.ToLower
        End If
        Return Description
    End Function

    Private Function GetEmployeeNotification(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, EventID As Integer) As EmployeeNotification
        Dim EmployeeNotificationsList As IQueryable(Of Entities.EmployeeNotification) = GetEmployeeNotificationsForEmployee(ClusterCode, PropertyCode, EmployeeNumber, Nothing).Where(Function(Notification) Notification.EventID = EventID)

        ' Matches across all states. Returns Nothing when no row matches and throws when more than
        ' one row shares the key and event ID.
        Return EmployeeNotificationsList.SingleOrDefault()
    End Function

#End Region

#End Region

End Class
End Namespace
