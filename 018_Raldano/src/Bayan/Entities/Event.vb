' Represents one occurrence of an EventType for an employee, optionally for a dependant through
' DependantNumber, with an optional ExpiryDate and EventDetails text. A new event starts Enabled,
' and an event can have many EmployeeNotifications.
Namespace Bayan.Entities
''' <summary>
''' The brackets are needed because Event is a Visual Basic keyword.
''' </summary>
Public Class [Event]
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property EventID As Integer

    Public Property EventTypeID As Integer

    Public Property EmployeeNumber As String

    Public Property DependantNumber As Nullable(Of Integer)

    Public Property ExpiryDate As Nullable(Of Date)

    Public Property Enabled As Boolean = True

    Public Property EventDetails As String

    Public Overridable Property EmployeeDependant As EmployeeDependant

    Public Overridable Property Employee As Employee

    Public Overridable Property EventType As EventType

    Public Overridable Property [Property] As [Property]

    Public Overridable Property EmployeeNotifications As ICollection(Of EmployeeNotification) = New HashSet(Of EmployeeNotification)

    ''' <summary>
    ''' The event id, read from EventID.
    ''' </summary>
    Public ReadOnly Property ID As Integer
        Get
            Return EventID
        End Get
    End Property
End Class
End Namespace
