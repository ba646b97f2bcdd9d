' A plain data holder for one request row, with no logic; both dates are nullable, so either may
' be Nothing when unset.
Namespace Daltedex.Business.Reports.Views.Custom.Workflow
Public Class PublicHolidayWorkedRequest
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Integer
    Public Property EmployeeNumber As String
    Public Property DateFrom As Date?
    Public Property DateTo As Date?
    Public Property Description As String
End Class
End Namespace
