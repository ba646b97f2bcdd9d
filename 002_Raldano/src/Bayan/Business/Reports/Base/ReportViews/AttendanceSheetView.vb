' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/AttendanceSheetView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' A row of the attendance sheet. It adds shift, vacation-type and hour figures to what
''' VacationSheetView carries, and AttendanceSheetDetailsView extends it with per-row working and
''' subtractive hours.
''' </summary>
Public Class AttendanceSheetView
    Inherits VacationSheetView

    Public Property SheetMode As String
    Public Property ScheduledVacationTypeCode As String
    Public Property ShiftCode As String
    Public Property VacationTypeName As String
    Public Property DeductedHours As Decimal

    Public Property OTHours As Decimal
    Public Property LateArrivalHours As Decimal

    Public Property SkipHours As Decimal
    Public Property EarlyDepartureHours As Decimal
    Public Property ExtraHours As Decimal

    Public Property LateDepartureHours As Decimal
    Public Property EarlyArrivalHours As Decimal
    Public Property ExtendedHours As Decimal

    Public Property TKHours As Decimal

    'Alignment
    Public Property GroupLevel As String

    Public Property VacLevel As String
    Public Property ScheduledType As String
    ''' <summary>
    ''' GroupOrder and VacOrder are integers, so they sort numerically, unlike the string GroupLevel
    ''' and VacLevel keys beside them.
    ''' </summary>
    Public Property GroupOrder As Integer

    Public Property VacOrder As Integer
End Class
End Namespace
