' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/SalaryAdvanceRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow
Public Class SalaryAdvanceRequest
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Integer
    Public Property EmployeeNumber As String
    Public Property Description As String
    Public Property RequestDate As Date
    ''' <summary>
    ''' Unlike RequestDate, AdvanceDate may be Nothing, so reports must handle a missing date.
    ''' </summary>
    Public Property AdvanceDate As Date?
    Public Property AdvanceAmount As Decimal
    Public Property CurrentBasicSalary As Decimal
End Class
End Namespace
