' A plain data holder for one time-keeping record row. It holds the site and employee codes, the
' record's start and optional end, the devices at each end with their names, the closing flags and
' the audit fields. It carries no logic.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class TKRecordsView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property TransTypeCode As String
        Public Property StartDate As DateTime
        ''' <summary>
        ''' StartDate is a non-nullable DateTime and always has a value, while EndDate may be
        ''' Nothing.
        ''' </summary>
        Public Property EndDate As Nullable(Of DateTime)
        ''' <summary>
        ''' HoursCount is typed as a nullable DateTime rather than a number, so readers get a
        ''' date-time value, not a count.
        ''' </summary>
        Public Property HoursCount As Nullable(Of DateTime)
        Public Property VacationTypeCode As String
        Public Property StartDeviceNumber As Nullable(Of Integer)
        Public Property EndDeviceNumber As Nullable(Of Integer)
        Public Property TKNotes As String
        Public Property Closed As Nullable(Of Boolean)
        Public Property AutoClosed As Nullable(Of Boolean)
        Public Property ClosedBY As String
        Public Property CreatedBy As Nullable(Of Integer)
        Public Property CreatedOn As Nullable(Of DateTime)
        Public Property LastModifiedBy As Nullable(Of Integer)
        Public Property LastModifiedByName As String
        Public Property LastModifiedOn As Nullable(Of DateTime)
        Public Property LeaveLatencyCode As String
        Public Property EmployeeName As String
        Public Property EmployeeNameAlternate As String
        Public Property StartDeviceName As String
        Public Property EndDeviceName As String
    End Class
End Namespace
