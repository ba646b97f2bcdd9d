Namespace Bayan.Entities
Public Class MonthlyPayrollAdvance

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property DocumentNumber As String
    Public Property AdvanceAmount As Nullable(Of Decimal)
    ''' <summary>
    ''' Nullable, so an advance can be stored with no linked workflow request.
    ''' </summary>
    Public Property WFRequestID As Nullable(Of Long)

    ''' <summary>
    ''' Overridable so Entity Framework can lazy-load these navigations through proxies.
    ''' </summary>
    Public Overridable Property MonthlyPayroll As MonthlyPayroll
    Public Overridable Property WFRequest As WFRequest
    ''' <summary>
    ''' The advance's employee (ClusterCode, PropertyCode, EmployeeNumber), read by the salary advance sheet.
    ''' </summary>
    Public Overridable Property Employee As Employee
End Class

End Namespace
