' Describes an event type with its codes and its optional links to a vacation type, official
' document type, checklist item and reminder interval, plus reference properties to the related
' objects.
Namespace Bayan.Entities
Partial Public Class EventType
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EventTypeID As Integer
    Public Property EventCategoryID As Integer
    Public Property VacationTypeCode As String
    Public Property OfficialDocumentTypeCode As Nullable(Of Integer)
    Public Property EmploymentCheckListItemCode As Nullable(Of Integer)
    ''' <summary>
    ''' Nullable, so Nothing means no reminder interval is set.
    ''' </summary>
    Public Property ReminderInterval As Nullable(Of Integer)

    Public Overridable Property EventCategory As EventCategory
    ''' <summary>
    ''' Starts as an empty HashSet, so Events is never Nothing on a new instance and can be added to
    ''' at once.
    ''' </summary>
    Public Overridable Property Events As ICollection(Of [Event]) = New HashSet(Of [Event])
    Public Overridable Property OfficialDocumentType As OfficialDocumentType
    Public Overridable Property [Property] As [Property]
    Public Overridable Property VacationType As VacationType
    Public Overridable Property EmploymentCheckList As EmploymentCheckList
    ''' <summary>
    ''' The event type id, read from EventTypeID.
    ''' </summary>
    Public ReadOnly Property ID As Integer
        Get
            Return EventTypeID
        End Get
    End Property
End Class
End Namespace
