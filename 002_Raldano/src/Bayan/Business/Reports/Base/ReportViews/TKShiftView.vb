' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/TKShiftView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class TKshiftView

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ShiftCode As String
    Public Property ShiftName As String
    ''' <summary>
    ''' Either time can be Nothing, so shift length cannot come from them alone.
    ''' </summary>
    Public Property StartTime As Nullable(Of DateTime)
    Public Property EndTime As Nullable(Of DateTime)
    Public Property ShiftHours As Decimal
    Public Property WorkingHours As Decimal
    ''' <summary>
    ''' Two off days per shift, stored as integers.
    ''' </summary>
    Public Property Offday1 As Integer
    Public Property Offday2 As Integer
End Class
End Namespace
