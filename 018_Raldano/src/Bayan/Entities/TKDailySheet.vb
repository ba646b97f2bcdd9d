' Holds one employee's timekeeping row for a single date: scheduled, recorded and approved hours,
' overtime and deduction figures, arrival and departure times, vacation codes, and posting and
' approval state. Nearly every figure is nullable, so Nothing separates a value that has not been
' filled in from a real zero.
Namespace Bayan.Entities
Public Class TKDailySheet
    ''' <summary>
    ''' The constructor sets OTPosted and Approved to False rather than Nothing, so a new row reads
    ''' as not yet posted for overtime and not yet approved. Posted is left as Nothing.
    ''' </summary>
    Public Sub New()
        OTPosted = False
        Approved = False
        VacationAddedByHR = False
    End Sub
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property EmployeeNumber() As String
    ''' <summary>
    ''' Together with ClusterCode, PropertyCode and EmployeeNumber, this names the employee and the
    ''' day the row covers.
    ''' </summary>
    Public Property TKDate() As Date
    Public Property ShiftCode() As String
    Public Property VacationTypeCode() As String
    ''' <summary>
    ''' ScheduledHours, TKHours and ApprovedHours are stored independently. For example, a row with
    ''' 8 scheduled and 7.5 recorded hours can hold any approved figure, because nothing here
    ''' derives one value from another.
    ''' </summary>
    Public Property ScheduledHours() As Nullable(Of Decimal)
    Public Property TKHours() As Nullable(Of Decimal)
    Public Property ApprovedHours() As Nullable(Of Decimal)
    ''' <summary>
    ''' ApprovedBy is the approver's integer ID and ApprovedOn is the approval time; both start as
    ''' Nothing.
    ''' </summary>
    Public Property ApprovedBy() As Nullable(Of Integer)
    Public Property ApprovedOn() As Nullable(Of Date)
    Public Property OTHours() As Nullable(Of Decimal)
    Public Property DeductedHours() As Nullable(Of Decimal)
    ''' <summary>
    ''' This is paired with OTPostingID; a new row has OTPosted False and no posting ID.
    ''' </summary>
    Public Property OTPosted() As Nullable(Of Boolean)
    Public Property OTPostingID() As Nullable(Of Integer)
    Public Property Posted() As Nullable(Of Boolean)
    Public Property TKPostingID() As Nullable(Of Integer)
    ''' <summary>
    ''' The deviation hours, from late arrival through late departure, are stored independently;
    ''' nothing here computes one from another.
    ''' </summary>
    Public Property LateArrivalHours() As Nullable(Of Decimal)
    Public Property SkipHours() As Nullable(Of Decimal)
    Public Property EarlyDepartureHours() As Nullable(Of Decimal)
    Public Property EarlyArrivalHours() As Nullable(Of Decimal)
    Public Property ExtendedHours() As Nullable(Of Decimal)
    Public Property LateDepartureHours() As Nullable(Of Decimal)
    Public Property Comments() As String
    ''' <summary>
    ''' This is kept apart from VacationTypeCode, so a row can hold a scheduled vacation code that
    ''' differs from the applied one.
    ''' </summary>
    Public Property ScheduledVacationTypeCode() As String
    Public Property ExtraHours() As Nullable(Of Decimal)
    Public Property Approved() As Nullable(Of Boolean)
    ''' <summary>
    ''' These hold full date-and-time values separate from TKDate, and a missing time is Nothing.
    ''' </summary>
    Public Property ArrivalTime() As Nullable(Of DateTime)
    Public Property DepartureTime() As Nullable(Of DateTime)
    Public Property TotalLeaveHours() As Nullable(Of Decimal)
    Public Property PreshiftHours() As Nullable(Of Decimal)
    Public Property PostshiftHours() As Nullable(Of Decimal)
    Public Property VacationAddedByHR() As Boolean
    Public Property LastModifiedBy() As String
    Public Property LastModifiedOn() As Nullable(Of DateTime)
    Public Overridable Property Employee() As Employee
    ''' <summary>
    ''' The two VacationType references and the two TKPosting references correspond to the row's two
    ''' vacation codes and two posting IDs.
    ''' </summary>
    Public Overridable Property VacationType() As VacationType
    Public Overridable Property VacationType1() As VacationType
    Public Overridable Property TKPosting() As TKPosting
    Public Overridable Property TKPosting1() As TKPosting
    Public Overridable Property TKShift() As TKShift
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.AttendanceSheetPosting.vb.
    Public Property TKDStatusCode As String
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.AttendanceSheetPosting.vb.
    Public Property OTTypeCode As String
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.AttendanceSheetPosting.vb.
    Public Property IsFridayOverTime As Boolean
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.TimekeepingAttendancePosting.vb.
    Public Property PresentType As String
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.ApprovedDailySheetSummationByShiftMode.vb.
    Public Property LateCome As Nullable(Of Decimal)
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.ApprovedDailySheetSummationByShiftMode.vb.
    Public Property EarlyLeave As Nullable(Of Decimal)
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.ApprovedDailySheetSummationByShiftMode.vb.
    Public Property Outing As Nullable(Of Decimal)
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.ApprovedDailySheetSummationByShiftMode.vb.
    Public Property LateComePenaltyHours As Nullable(Of Decimal)
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.ApprovedDailySheetSummationByShiftMode.vb.
    Public Property EarlyLeavePenaltyHours As Nullable(Of Decimal)
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.ApprovedDailySheetSummationByShiftMode.vb.
    Public Property OffDayWork As Nullable(Of Decimal)
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.MonitorEmployeeViews.vb.
    Public Property PayCode As String
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.MonitorEmployeeViews.vb.
    Public Property Status As Nullable(Of Integer)
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.MonitorEmployeeViews.vb.
    Public Property TransactionStatusCode As String
End Class
End Namespace
