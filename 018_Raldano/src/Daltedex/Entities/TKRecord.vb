Namespace Daltedex.Entities
Public Class TKRecord
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property TransTypeCode As String
    Public Property StartDate As Date
    ''' <summary>
    ''' EndDate is optional while StartDate is required, so a record can exist with only its start.
    ''' </summary>
    Public Property EndDate As Nullable(Of Date)
    Public Property HoursCount As Nullable(Of Date)
    Public Property VacationTypeCode As String
    Public Property StartDeviceNumber As Nullable(Of Integer)
    Public Property EndDeviceNumber As Nullable(Of Integer)
    Public Property TKNotes As String
    ''' <summary>
    ''' Closed and AutoClosed start as False, so a new record counts as open until set; a loaded row
    ''' may still hold Nothing.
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
    ''' Read and written by attendance code; not a column of the store table.
    ''' </summary>
    Public Property IsDuty As Boolean

    ''' <summary>
    ''' The record's time under the name attendance code reads; it is StartDate.
    ''' </summary>
    Public ReadOnly Property RecordDate As Date
        Get
            Return StartDate
        End Get
    End Property

    ''' <summary>
    ''' The record's length in hours, EndDate less StartDate, under the name the daily sheet's
    ''' pre- and post-shift hours (TK.DeductionRules) read; 0 while the record has no end.
    ''' </summary>
    Public ReadOnly Property TKDuration As Decimal
        Get
            If Not EndDate.HasValue Then Return 0D
            Return CDec((EndDate.Value - StartDate).TotalHours)
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Daltedex/Business/HR/HR.TerminationAndTicketQueries.vb.
    Public Property RecordTypeCode As String
    ''' <summary>
    ''' The key values of this record in key order (ClusterCode, PropertyCode, EmployeeNumber,
    ''' TransTypeCode, StartDate), as DbSet.Find takes them.
    ''' </summary>
    Public ReadOnly Property TKRecordKey As Object()
        Get
            Return New Object() {ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode, StartDate}
        End Get
    End Property
    ' Read or written by 008_Raldano/src/Daltedex/Business/TK/TK.Queries.vb (the daily sheet's FirstArrivalNumber names it).
    Public Property RecordNumber As Nullable(Of Integer)
    ' Read or written by 008_Raldano/src/Daltedex/Business/TK/TK.Queries.vb.
    Public Property MissionDestinationCode As String
    ''' <summary>
    ''' StartDate and EndDate under the names TK.Queries reads for a sheet's first arrival (its actual
    ''' check-in and check-out); Nothing for the empty record that a sheet naming no first arrival gives.
    ''' </summary>
    Public ReadOnly Property StartDateTime As Nullable(Of Date)
        Get
            If StartDate = Date.MinValue Then Return Nothing
            Return StartDate
        End Get
    End Property
    Public ReadOnly Property EndDateTime As Nullable(Of Date)
        Get
            Return EndDate
        End Get
    End Property
    ''' <summary>
    ''' The fingerprint's day and time of day as TK.Queries reads them: StartDate's date, and its
    ''' time written as text (HH:mm:ss).
    ''' </summary>
    Public ReadOnly Property EffectiveDate As Date
        Get
            Return StartDate.Date
        End Get
    End Property
    Public ReadOnly Property EffectiveTime As String
        Get
            Return StartDate.ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property
    ''' <summary>
    ''' The device the fingerprint was taken on, under the names TK.Queries reads; they are
    ''' StartDeviceNumber and StartDevice.
    ''' </summary>
    Public ReadOnly Property DeviceNumber As Nullable(Of Integer)
        Get
            Return StartDeviceNumber
        End Get
    End Property
    Public ReadOnly Property Device As TKDevice
        Get
            Return StartDevice
        End Get
    End Property
End Class
End Namespace
