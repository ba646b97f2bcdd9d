' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/SalaryAdvanceRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow
Public Class SalaryAdvanceRequest
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Integer
    Public Property EmployeeNumber As String
    Public Property Description As String
    ''' <summary>
    ''' RequestDate is not nullable, so it is always present (Date.MinValue if unset), while
    ''' AdvanceDate may be empty.
    ''' </summary>
    Public Property RequestDate As Date
    Public Property AdvanceDate As Date?
    Public Property AdvanceAmount As Decimal
    Public Property CurrentBasicSalary As Decimal
End Class
End Namespace
