' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/SummeryView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' Declares its level-one unit columns directly instead of inheriting the admin unit views, so only
''' one unit level is available.
''' </summary>
Public Class SummeryView
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property Type As Decimal
    Public Property OrderID As Integer

    ''' <summary>
    ''' Non-nullable, so unset hours read as zero.
    ''' </summary>
    Public Property ApprovedHours As Decimal
    Public Property TransactionType As String
    Public Property AttendanceType As String
    Public Property TKDay As String
    Public Property dayname As String

    Public Property RecordType As String

    'Alignment
    Public Property Level1UnitCode As String
    Public Property Level1UnitName As String
End Class
End Namespace
