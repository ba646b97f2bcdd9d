' Describes a kind of official document defined per cluster and property, identified by an Int32
' code with a name and an alternate name. It collects the employee documents, dependant documents,
' event rules and event types that refer to it.
Namespace Daltedex.Entities

Public Class OfficialDocumentType
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property DocumentTypeCode As Int32
    Public Property DocumentTypeName As String
    Public Property DocumentTypeNameAlternate As String
    ''' <summary>
    ''' Both flags start True, so a new document type has them set unless a caller clears them.
    ''' </summary>
    Public Property DocumentNumberRequired As Boolean = True
    Public Property ExpiryDateRequired As Boolean = True

    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmployeeDependantOfficialDocuments As ICollection(Of EmployeeDependantOfficialDocument) = New HashSet(Of EmployeeDependantOfficialDocument)
    Public Overridable Property EmployeeOfficialDocuments As ICollection(Of EmployeeOfficialDocument) = New HashSet(Of EmployeeOfficialDocument)
    Public Overridable Property EventRules As ICollection(Of EventRule) = New HashSet(Of EventRule)
    Public Overridable Property EventTypes As ICollection(Of EventType) = New HashSet(Of EventType)

End Class

End Namespace
