Namespace Bayan.Entities
Public Class WFEmployeeNotificationsLog
    Public Property ClusterCode As String
    Public Property LogID As Integer
    Public Property NotificationID As Integer
    Public Property LogDate As Date
    Public Property Email As String
    ''' <summary>
    ''' A new log entry starts as unsuccessful and reads False until the send outcome is recorded.
    ''' </summary>
    Public Property Successful As Boolean = False
    Public Property FailureReason As String
    ''' <summary>
    ''' Nullable, so an entry can exist without a mail item ID.
    ''' </summary>
    Public Property MailItemID As Nullable(Of Integer)
    Public Overridable Property WFEmployeeNotification As WFEmployeeNotification
End Class
End Namespace
