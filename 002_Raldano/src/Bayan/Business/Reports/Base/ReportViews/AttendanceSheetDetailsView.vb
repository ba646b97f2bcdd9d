' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/AttendanceSheetDetailsView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class AttendanceSheetDetailsView
    Inherits AttendanceSheetView
    ''' <summary>
    ''' Both dates are text, so the report prints them exactly as given.
    ''' </summary>
    Public Property EndDate As String
    Public Property StringStartDate As String
    Public Property SubtractiveHours As Decimal
    Public Property WorkingHours As Decimal

End Class
End Namespace
