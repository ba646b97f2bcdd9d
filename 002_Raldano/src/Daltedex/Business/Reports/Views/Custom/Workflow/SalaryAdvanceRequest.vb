' A plain data holder for one advance request row, with no logic of its own.
Namespace Daltedex.Business.Reports.Views.Custom.Workflow
Public Class SalaryAdvanceRequest
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Integer
    Public Property EmployeeNumber As String
    Public Property Description As String
    Public Property RequestDate As Date
    ''' <summary>
    ''' Unlike RequestDate, this is nullable, so a missing advance date reads as Nothing while
    ''' RequestDate always holds some Date value.
    ''' </summary>
    Public Property AdvanceDate As Date?
    Public Property AdvanceAmount As Decimal
    Public Property CurrentBasicSalary As Decimal
End Class
End Namespace
