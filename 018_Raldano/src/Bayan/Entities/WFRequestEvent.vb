' Logs one event in a request's history: its type and date, the employee it came from and went to,
' and the state codes it moved from and to, with an optional signature number. Unlike most
' entities here, it creates its notification collection in the constructor rather than in a
' property initialiser.
Namespace Bayan.Entities
Public Class WFRequestEvent
    ''' <summary>
    ''' Because the set is created here, WFEmployeeNotifications is not Nothing on a freshly
    ''' constructed event, so notifications can be added straight away.
    ''' </summary>
    Public Sub New()
        Me.WFEmployeeNotifications = New HashSet(Of WFEmployeeNotification)()
    End Sub

    Public Property ClusterCode As String
    Public Property EventID As Integer
    Public Property PropertyCode As String
    Public Property RequestID As Long
    Public Property EventTypeID As Integer
    Public Property EventDate As Date
    Public Property FromPropertyCode As String
    Public Property FromEmployeeNumber As String
    Public Property ToPropertyCode As String
    Public Property ToEmployeeNumber As String
    Public Property FromStateCode As String
    Public Property ToStateCode As String
    ''' <summary>
    ''' The signature number is nullable, so an event can be stored without one. WFRequestSignature
    ''' is the matching reference.
    ''' </summary>
    Public Property SignatureNumber As Nullable(Of Integer)

    Public Overridable Property FromEmployee As Employee
    Public Overridable Property ToEmployee As Employee
    Public Overridable Property WFRequest As WFRequest
    Public Overridable Property WFRequestSignature As WFRequestSignature
    Public Overridable Property WFRequestEventType As WFRequestEventType
    ''' <summary>
    ''' WFRequestState and WFRequestState1 both point to WFRequestState. Nothing in this class fixes
    ''' which of them matches FromStateCode and which matches ToStateCode.
    ''' </summary>
    Public Overridable Property WFRequestState As WFRequestState
    Public Overridable Property WFRequestState1 As WFRequestState
    Public Overridable Property WFEmployeeNotifications As ICollection(Of WFEmployeeNotification)
End Class
End Namespace
