' Report row that adds start and end date strings and decimal subtractive and working hours to the
' inherited attendance-sheet fields.
Namespace Daltedex.Business.Reports.ReportViews
Public Class AttendanceSheetDetailsView
    Inherits AttendanceSheetView
    Public Property EndDate As String
    Public Property StringStartDate As String
    Public Property SubtractiveHours As Decimal
    Public Property WorkingHours As Decimal

End Class
End Namespace
