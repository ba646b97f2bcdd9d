' Holds one attendance configuration, keyed by cluster and property codes, with initializer
' defaults for a new instance: shift mode "1", 48 weekly hours, rounding 0, timekeeping number
' size 6 and every flag False. Code properties pair with navigation properties to the rows they
' name, such as OffdayVacationTypeCode beside OffDayVacationType.
Namespace Daltedex.Entities
Public Class AttendanceSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ShiftModeCode As String = "1"

    Public Property WeeklyWorkingHours As Decimal = 48 '8*6

    Public Property DiscrepancyRounding As Integer = 0

    Public Property OffdayVacationTypeCode As String

    Public Property OvertimeVacationTypeCode As String

    Public Property TKNumberSize As Integer = 6

    Public Property UsePartialCasualOffdaysComputation As Boolean = False

    Public Property PreventWorkingOnNextMonthAttendance As Boolean = False

    Public Property UseEmployeeNumberAsTKNumberByDefault As Boolean = False
    ''' <summary>
    ''' Nullable with no initializer, so unlike the other numeric settings it can stay unset.
    ''' </summary>
    Public Property CaptureDataInterval As Nullable(Of Decimal)

    Public Property DisableUserLogInTimekeepingInterface As Boolean = False

    Public Property DefaultBadgeFormat As String

    ''' <summary>
    ''' The brackets escape the Property keyword, which serves here as both the member name and its
    ''' type.
    ''' </summary>
    Public Overridable Property [Property] As [Property]
    Public Overridable Property OffDayVacationType As VacationType
    Public Overridable Property OvertimeVacationType As VacationType
    Public Overridable Property TKShiftMode As TKShiftMode
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property AccruedMultipleVacationTypeCode As String
End Class
End Namespace
