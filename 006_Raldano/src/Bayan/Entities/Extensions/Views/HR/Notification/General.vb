' Holds one HR notification as a flat view row: the cluster, property and employee it concerns,
' the event and its type, the notification and record texts, and the dates it was sent, read and
' expires. Most texts come in pairs, a plain property and an Alternate one, so a caller can pick
' either form of the same text.
Namespace Bayan.Entities.Extensions.Views.HR.Notification
    Public Class General
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EventID As Integer
        Public Property EventTypeID As Integer
        Public Property EventTypeName As String
        Public Property EventTypeNameAlternate As String
        ''' <summary>
        ''' These three dates are nullable, so each can be Nothing while the rest of the row is
        ''' filled.
        ''' </summary>
        Public Property ExpiryDate As DateTime?
        Public Property SentOn As DateTime?
        Public Property ReadDate As DateTime?
        Public Property NotificationDescription As String
        Public Property NotificationDescriptionAlternate As String
        Public Property RecordDescription As String
        Public Property RecordDescriptionAlternate As String
        ''' <summary>
        ''' Nullable, unlike EventID, so a row can exist with an event but no NotificationID.
        ''' </summary>
        Public Property NotificationID As Integer?
        Public Property ClusterName As String
        Public Property PropertyName As String
        Public Property EmployeeName As String
        Public Property EmployeeNameAlternate As String
        Public Property Description As String
        Public Property DescriptionAlternate As String
        Public Property EventDetails As String
        Public Property NotificationTypeID As Integer
    End Class
End Namespace
