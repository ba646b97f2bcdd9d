' Tracks one notification to an employee about an event, with its method, state, the optional sent
' and closed times, and its StartDate.
Namespace Bayan.Entities
Public Class EmployeeNotification
    Public Property ClusterCode As String
    Public Property NotificationID As Int32
    Public Property NotificationMethodID As Int32
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' EventPropertyCode is a separate field from PropertyCode, so the event and the recipient can
    ''' sit under different property codes.
    ''' </summary>
    Public Property EventPropertyCode As String
    Public Property EventID As Int32
    ''' <summary>
    ''' SentOn and ClosedOn stay Nothing until set, unlike StartDate, which always holds a value.
    ''' </summary>
    Public Property SentOn As Nullable(Of Date)
    Public Property StartDate As Date
    Public Property NotificationStateID As Int32
    Public Property ClosedOn As Nullable(Of Date)

    Public Overridable Property Employee As Employee
    ''' <summary>
    ''' The brackets are needed because Event is a Visual Basic keyword, and the same holds for the
    ''' Property member below.
    ''' </summary>
    Public Overridable Property [Event] As [Event]
    Public Overridable Property NotificationMethod As NotificationMethod
    Public Overridable Property NotificationState As NotificationState

    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.Notifications.vb.
    Public Property NotificationTypeID As Nullable(Of Integer)
    ''' <summary>
    ''' The recipient's property (ClusterCode, PropertyCode).
    ''' </summary>
    Public Overridable Property [Property] As [Property]
End Class
End Namespace
