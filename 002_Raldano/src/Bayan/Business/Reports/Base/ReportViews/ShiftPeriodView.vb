' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/ShiftPeriodView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class ShiftPeriodView
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ShiftCode As String
    Public Property BreakNumber As Integer
    ''' <summary>
    ''' Paid and IsBreak are separate flags, so any combination is possible.
    ''' </summary>
    Public Property Paid As Boolean
    Public Property IsBreak As Boolean
    Public Property StartTime As DateTime
    Public Property EndTime As DateTime
End Class
End Namespace
