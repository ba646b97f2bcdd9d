' Holds one row of an attendance error report, adding the employee's name, log date and time, and
' an error code and text to the shared employee view fields.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Data.Views
Imports Raldano.Daltedex.Entities.Views
Imports Raldano.Daltedex.Resources.Sections

Namespace Daltedex.Business.Reports.ReportViews
Public Class AttendanceErrorLogView
    Inherits EmployeeBaseView

    Public Property EmployeeName As String
    ''' <summary>
    ''' Nullable, so a row may carry no error code.
    ''' </summary>
    Public Property TKErrorCode As Integer?
    Public Property TKErrorDiscreption As String
    Public Property TimeLog As String
    Public Property DateLog As Date
    Public Property TKNumber As String

End Class
End Namespace
