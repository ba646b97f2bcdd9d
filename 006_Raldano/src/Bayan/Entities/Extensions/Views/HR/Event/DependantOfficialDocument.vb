' Holds the expiry date of one official document of an employee's dependant, named by number, type
' and relation.
Namespace Bayan.Entities.Extensions.Views.HR.Event
Public Class DependantOfficialDocument
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DependantNumber As Integer
    Public Property DependantTypeCode As String
    Public Property DependantRelationCode As String
    ''' <summary>
    ''' An integer code, unlike the string codes beside it.
    ''' </summary>
    Public Property OfficialDocumentTypeCode As Integer
    ''' <summary>
    ''' Not nullable, so every row carries an expiry.
    ''' </summary>
    Public Property ExpiryDate As Date
End Class
End Namespace
