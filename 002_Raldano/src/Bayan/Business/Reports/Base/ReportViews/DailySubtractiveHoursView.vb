' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/DailySubtractiveHoursView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class DailySubtractiveHoursView
    Inherits EmployeeView
    Public Property TransTypeCode As String
    Public Property ShiftCode As String
    Public Property Format As String
    Public Property RecordType As String

    ''' <summary>
    ''' These dates are not nullable; an unset one reads as DateTime.MinValue.
    ''' </summary>
    Public Property TKDate As DateTime
    Public Property EndDate As DateTime
    Public Property ScheduledStartDate1 As DateTime

    Public Property TotalLatency As Decimal


End Class
End Namespace
