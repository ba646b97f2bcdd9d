Namespace Daltedex.Entities
Public Class TKDailySheet
    Public Sub New()
        ' OTPosted and Approved start False, but Posted is left Nothing. Loaded rows can hold
        ' Nothing in all three, so test them with GetValueOrDefault or = True.
        OTPosted = False
        Approved = False
        VacationAddedByHR = False
    End Sub
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property EmployeeNumber() As String
    Public Property TKDate() As Date
    Public Property ShiftCode() As String
    Public Property VacationTypeCode() As String
    Public Property ScheduledHours() As Nullable(Of Decimal)
    ''' <summary>
    ''' The hour fields are nullable, and Nothing is different from zero. In arithmetic, Nothing
    ''' carries through: TKHours 8 plus OTHours Nothing gives Nothing, not 8.
    ''' </summary>
    Public Property TKHours() As Nullable(Of Decimal)
    Public Property ApprovedHours() As Nullable(Of Decimal)
    Public Property ApprovedBy() As Nullable(Of Integer)
    Public Property ApprovedOn() As Nullable(Of Date)
    Public Property OTHours() As Nullable(Of Decimal)
    Public Property DeductedHours() As Nullable(Of Decimal)
    Public Property OTPosted() As Nullable(Of Boolean)
    Public Property OTPostingID() As Nullable(Of Integer)
    Public Property Posted() As Nullable(Of Boolean)
    Public Property TKPostingID() As Nullable(Of Integer)
    Public Property LateArrivalHours() As Nullable(Of Decimal)
    Public Property SkipHours() As Nullable(Of Decimal)
    Public Property EarlyDepartureHours() As Nullable(Of Decimal)
    Public Property EarlyArrivalHours() As Nullable(Of Decimal)
    Public Property ExtendedHours() As Nullable(Of Decimal)
    Public Property LateDepartureHours() As Nullable(Of Decimal)
    Public Property Comments() As String
    Public Property ScheduledVacationTypeCode() As String
    Public Property ExtraHours() As Nullable(Of Decimal)
    Public Property Approved() As Nullable(Of Boolean)
    Public Property ArrivalTime() As Nullable(Of DateTime)
    Public Property DepartureTime() As Nullable(Of DateTime)
    Public Property TotalLeaveHours() As Nullable(Of Decimal)
    Public Property PreshiftHours() As Nullable(Of Decimal)
    Public Property PostshiftHours() As Nullable(Of Decimal)
    ''' <summary>
    ''' Unlike the other flags, this one can never be Nothing.
    ''' </summary>
    Public Property VacationAddedByHR() As Boolean
    Public Property LastModifiedBy() As String
    Public Property LastModifiedOn() As Nullable(Of DateTime)
    Public Overridable Property Employee() As Employee
    Public Overridable Property VacationType() As VacationType
    Public Overridable Property VacationType1() As VacationType
    Public Overridable Property TKPosting() As TKPosting
    Public Overridable Property TKPosting1() As TKPosting
    Public Overridable Property TKShift() As TKShift
    ' Read or written by 014_Raldano/src/Daltedex/Business/HR/HR.TerminationAndTicketQueries.vb.
    Public Property MovementTKID As Nullable(Of Integer)
    ''' <summary>
    ''' The payroll month of the employee's property whose vacation period (StartDate to EndDate) holds TKDate;
    ''' Nothing when the employee or no such month is there.
    ''' </summary>
    Public ReadOnly Property TKMonth As PayrollMonth
        Get
            If Employee Is Nothing OrElse Employee.EmployeeType Is Nothing OrElse Employee.EmployeeType.[Property] Is Nothing Then Return Nothing
            Return Employee.EmployeeType.[Property].PayrollMonths.FirstOrDefault(Function(M) M.StartDate <= TKDate AndAlso TKDate <= M.EndDate)
        End Get
    End Property
    ''' <summary>
    ''' Leave was added to the day (TK.AbsentEmployees), as the VacationAddedByHR flag holds it.
    ''' </summary>
    Public ReadOnly Property VacationLeaveAddition As Boolean
        Get
            Return VacationAddedByHR
        End Get
    End Property
    ''' <summary>
    ''' A vacation is recorded on this day and not posted yet.
    ''' </summary>
    Public ReadOnly Property HasUnpostedVacation As Boolean
        Get
            Return Not String.IsNullOrEmpty(VacationTypeCode) AndAlso Not Posted.GetValueOrDefault
        End Get
    End Property
    ' Read or written by 008_Raldano/src/Daltedex/Business/TK/TK.Queries.vb.
    Public Property FirstArrivalNumber As Nullable(Of Integer)
    ' Read or written by 008_Raldano/src/Daltedex/Business/TK/TK.Queries.vb (the sheet's TKTransactionsArchive).
    Public Property TransactionID As Nullable(Of Integer)
    ''' <summary>
    ''' The archived device transaction the sheet was opened from (through TransactionID); TK.Queries
    ''' joins the sheet to its employee by this transaction's card number.
    ''' </summary>
    Public Overridable Property TKTransactionsArchive As TKTransactionsArchive
    ''' <summary>
    ''' FirstArrivalNumber under the name TK.Queries joins on: 0 while the sheet names no first arrival.
    ''' </summary>
    Public ReadOnly Property NotNullableFirstArrivalNumber As Integer
        Get
            Return FirstArrivalNumber.GetValueOrDefault
        End Get
    End Property
    ''' <summary>
    ''' The first record of the sheet's day (the employee's attendance record whose RecordNumber is
    ''' FirstArrivalNumber) as TK.Queries reads it: a copy of the members it reads, where a vacation
    ''' type or device the record names none of is an empty one, and an empty record while the sheet
    ''' names no record. The monitor's joins run in memory and read these without checks, as the store
    ''' they were written for reads a missing row as NULL.
    ''' </summary>
    Public ReadOnly Property FirstArrival As TKRecord
        Get
            Dim Record As TKRecord = Nothing
            If FirstArrivalNumber.HasValue AndAlso Employee IsNot Nothing Then Record = Employee.TKRecords.FirstOrDefault(Function(R) R.RecordNumber = FirstArrivalNumber.Value)
            If Record Is Nothing Then Return New TKRecord With {.VacationType = New VacationType, .StartDevice = New TKDevice, .EndDevice = New TKDevice}
            Return New TKRecord With {.StartDate = Record.StartDate, .EndDate = Record.EndDate,
                                      .Closed = Record.Closed, .VacationTypeCode = Record.VacationTypeCode, .VacationType = If(Record.VacationType, New VacationType),
                                      .StartDeviceNumber = Record.StartDeviceNumber, .StartDevice = If(Record.StartDevice, New TKDevice),
                                      .EndDeviceNumber = Record.EndDeviceNumber, .EndDevice = If(Record.EndDevice, New TKDevice),
                                      .MissionDestinationCode = Record.MissionDestinationCode}
        End Get
    End Property
    ''' <summary>
    ''' The sheet's shift under the name TK.Queries reads; it is TKShift.
    ''' </summary>
    Public ReadOnly Property Shift As TKShift
        Get
            Return TKShift
        End Get
    End Property
    ''' <summary>
    ''' The sheet's own start and end under the names TK.Queries reads; they are ArrivalTime and DepartureTime.
    ''' </summary>
    Public ReadOnly Property StartDateTime As Nullable(Of DateTime)
        Get
            Return ArrivalTime
        End Get
    End Property
    Public ReadOnly Property EndDateTime As Nullable(Of DateTime)
        Get
            Return DepartureTime
        End Get
    End Property
End Class
End Namespace
