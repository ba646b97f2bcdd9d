' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/PublicHolidayWorkedRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow
Public Class PublicHolidayWorkedRequest
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Integer
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' Either date may be Nothing, so reports must not assume a range.
    ''' </summary>
    Public Property DateFrom As DateTime?
    Public Property DateTo As DateTime?
    Public Property Description As String
End Class
End Namespace
