' Records one notification sent to an employee about a workflow event, with its method, state and
' start time. Sent and closed times stay optional, and an optional link points to the request
' signature the notification belongs to.
Imports System.Collections.Generic

Namespace Daltedex.Entities
Public Class WFEmployeeNotification
    Public Property ClusterCode As String
    Public Property NotificationID As Integer 
    Public Property NotificationMethodID As Integer 
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String 
    Public Property EventID As Integer 

    Public Property StartDate As Date
    Public Property NotificationStateID As Integer 

    Public Property SentOn As Date?

    Public Property ClosedOn As Date?

    Public Property RequestPropertyCode As String
    ''' <summary>
    ''' The Long? RequestID and Integer? SignatureNumber match the Long and Integer keys of
    ''' WFRequestSignature. Both may be left Nothing.
    ''' </summary>
    Public Property RequestID As Long?

    Public Property SignatureNumber As Integer?

    Public Overridable Property Employee As Employee
    Public Overridable Property NotificationMethod As NotificationMethod
    Public Overridable Property NotificationState As NotificationState
    Public Overridable Property WFRequestEvent As WFRequestEvent
    Public Overridable Property WFEmployeeNotificationsLogs As ICollection(Of WFEmployeeNotificationsLog) = New HashSet(Of WFEmployeeNotificationsLog)
    Public Overridable Property WFRequestSignature As WFRequestSignature
End Class
End Namespace
