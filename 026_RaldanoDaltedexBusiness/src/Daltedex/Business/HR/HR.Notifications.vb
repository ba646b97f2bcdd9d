Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.HR

    ''' <summary>
    ''' The two mappers behind MapNonEmployeeNotification (HR.NotificationAndEventRuleMapping): a stored notification to its
    ''' general view, and an event to its date, details and the basic details of its employee.
    ''' </summary>
    Partial Public Class HR

        ''' <summary>
        ''' Private holder that MapEmployeeEventBasicDetails returns; EmployeeDetails is left
        ''' Nothing when the event has no employee, while the date and details are still filled.
        ''' </summary>
        Private Class EventBasicDetails
            Public Property EmployeeDetails As Views.HR.EmployeeProfile.BasicDetails
            ''' <summary>
            ''' Filled from the event's ExpiryDate, so it is Nothing whenever the event has no
            ''' expiry.
            ''' </summary>
            Public Property EventDate As DateTime?
            Public Property EventDetails As String
        End Class

        ''' <summary>
        ''' Reads Notification.Event with no null check, so each notification passed in needs its
        ''' Event present. The view's ReadDate comes from ClosedOn, and RecordDescription comes from
        ''' the event's details.
        ''' </summary>
        Private Function MapEmployeeNotification(ByVal Notification As EmployeeNotification) As Views.HR.Notification.General
            Return New Views.HR.Notification.General With {
                .ClusterCode = Notification.ClusterCode,
                .PropertyCode = Notification.PropertyCode,
                .EmployeeNumber = Notification.EmployeeNumber,
                .EventID = Notification.EventID,
                .EventTypeID = Notification.Event.EventTypeID,
                .ExpiryDate = Notification.Event.ExpiryDate,
                .SentOn = Notification.SentOn,
                .ReadDate = Notification.ClosedOn,
                .RecordDescription = Notification.Event.EventDetails,
                .NotificationID = Notification.NotificationID}
        End Function

        ''' <summary>
        ''' Copies only identity and name fields of the employee, so the caller gets a light profile
        ''' without loading the full employee view.
        ''' </summary>
        Private Function MapEmployeeEventBasicDetails(ByVal [Event] As [Event]) As EventBasicDetails
            Dim EmployeeDetails As Views.HR.EmployeeProfile.BasicDetails = Nothing
            ' An event without an employee still yields a result rather than an error; callers
            ' must handle a Nothing EmployeeDetails.
            If [Event].Employee IsNot Nothing Then
                EmployeeDetails = New Views.HR.EmployeeProfile.BasicDetails With {
                    .ClusterCode = [Event].Employee.ClusterCode,
                    .PropertyCode = [Event].Employee.PropertyCode,
                    .EmployeeNumber = [Event].Employee.EmployeeNumber,
                    .EmployeeShortName = [Event].Employee.EmployeeShortName,
                    .EmployeeFullName = [Event].Employee.EmployeeFullName,
                    .EmployeeShortNameAlternate = [Event].Employee.EmployeeShortNameAlternate,
                    .EmployeeFullNameAlternate = [Event].Employee.EmployeeFullNameAlternate}
            End If
            ' The event's ExpiryDate becomes EventDate here, mirroring the ExpiryDate used by
            ' MapEmployeeNotification.
            Return New EventBasicDetails With {.EmployeeDetails = EmployeeDetails,
                                               .EventDate = [Event].ExpiryDate,
                                               .EventDetails = [Event].EventDetails}
        End Function

    End Class

End Namespace
