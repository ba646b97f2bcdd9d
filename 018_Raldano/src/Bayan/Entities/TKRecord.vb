' Holds one employee time record: codes, a start and optional end date, device numbers, notes,
' closed flags and audit fields, plus links to related entities; TKShift is read through the
' linked Employee each time rather than stored.
Namespace Bayan.Entities
Public Class TKRecord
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
    ''' Closed and AutoClosed start as False, not Nothing, so a new record reads as open until one
    ''' of them is set.
    ''' </summary>
    Public Property Closed As Nullable(Of Boolean) = False
    Public Property AutoClosed As Nullable(Of Boolean) = False
    Public Property CreatedBy As Nullable(Of Integer)
    Public Property CreatedOn As Nullable(Of Date)
    Public Property LastModifiedBy As Nullable(Of Integer)
    Public Property LastModifiedOn As Nullable(Of Date)
    Public Property LeaveLatencyCode As String

    Public Overridable Property Employee As Employee
    Public Overridable Property VacationType As VacationType
    Public Overridable Property EndDevice As TKDevice
    Public Overridable Property StartDevice As TKDevice
    Public Overridable Property TKTransType As TKTransType
    ''' <summary>
    ''' The employee's shift, under the name the attendance monitor reads.
    ''' </summary>
    Public ReadOnly Property TKShift As TKShift
        Get
            ' If evaluates only the chosen branch, so Employee.TKShift is read only when Employee
            ' is set; without an Employee the result is Nothing.
            Return If(Employee Is Nothing, Nothing, Employee.TKShift)
        End Get
    End Property
End Class
End Namespace
