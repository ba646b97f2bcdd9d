' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/PublicHolidayWorkedRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow
Public Class PublicHolidayWorkedRequest
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Integer
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' Both dates are nullable, so a request may carry no range and report fields must allow for
    ''' that.
    ''' </summary>
    Public Property DateFrom As Date?
    Public Property DateTo As Date?
    Public Property Description As String
End Class
End Namespace
