' Report row adding one string start time to EmployeeView's members.
Namespace Bayan.Business.Reports.ReportViews
    Public Class AttendanceInDayView
        Inherits EmployeeView

#Region " Properties "

        Public Property StartTime As String

#End Region

    End Class
End Namespace
