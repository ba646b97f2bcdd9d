' Holds the same scalar fields as TKRecord, with the same names and types, but carries no links to
' related entities and no computed TKShift.
Namespace Bayan.Entities
Public Class TKRecordsBuffer
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property TransTypeCode As String
    Public Property StartDate As Date
    Public Property EndDate As Nullable(Of Date)
    Public Property HoursCount As Nullable(Of Date)
    Public Property VacationTypeCode As String
    Public Property StartDeviceNumber As Nullable(Of Integer)
    Public Property EndDeviceNumber As Nullable(Of Integer)
    Public Property TKNotes As String
    ''' <summary>
    ''' Unlike TKRecord, Closed and AutoClosed have no initializer and start as Nothing, so code
    ''' copying between the two types meets Nothing here rather than False.
    ''' </summary>
    Public Property Closed As Nullable(Of Boolean)
    Public Property AutoClosed As Nullable(Of Boolean)
    Public Property CreatedBy As Nullable(Of Integer)
    Public Property CreatedOn As Nullable(Of Date)
    Public Property LastModifiedBy As Nullable(Of Integer)
    Public Property LastModifiedOn As Nullable(Of Date)
    Public Property LeaveLatencyCode As String

End Class
End Namespace
