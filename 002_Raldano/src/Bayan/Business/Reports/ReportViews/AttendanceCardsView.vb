' Holds one row of an attendance card report. It is a plain data record with auto-implemented
' properties added to those inherited from EmployeeView, and it has no behaviour of its own.
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports.ReportViews
    Public Class AttendanceCardsView
        Inherits EmployeeView

#Region " Properties "

        Public Property WeekDay As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationHoursDiff As Decimal?
        Public Property NoOfHours As Decimal?
        ''' <summary>
        ''' DateIn is a non-nullable Date, while the out date and both times may be Nothing.
        ''' </summary>
        Public Property DateIn As Date
        Public Property TimeIn As TimeSpan?
        Public Property DateOut As Date?
        Public Property TimeOut As TimeSpan?
        Public Property HourDiff As Decimal?
        Public Property TKNotes As String
        Public Property InBy As String
        Public Property OutBy As String
        Public Property TransTypeCode As String

#End Region

    End Class
End Namespace
