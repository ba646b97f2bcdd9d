' Data holder linking one event type ID to its event category for a cluster and property. It
' carries optional links to an employment checklist item, a vacation type and an official document
' type, each as a code plus a name and an alternate name.
Namespace Bayan.Entities.Extensions.Views.Setup.Events
    Public Class EventType
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EventTypeID As Integer
        Public Property EventCategoryID As Integer
        Public Property EventCategoryName As String
        Public Property EventCategoryNameAlternate As String

        Public Property EmploymentCheckListItemCode As Nullable(Of Integer)
        Public Property EmploymentCheckListItemName As String
        Public Property EmploymentCheckListItemNameAlternate As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeCodeName As String
        Public Property VacationTypeCodeNameAlternate As String
        Public Property OfficialDocumentTypeCode As Nullable(Of Integer)
        Public Property OfficialDocumentTypeName As String
        Public Property OfficialDocumentTypeNameAlternate As String

        ''' <summary>
        ''' Nullable, so a type without a reminder interval holds no value rather than 0.
        ''' </summary>
        Public Property ReminderInterval As Nullable(Of Integer)
    End Class
End Namespace
