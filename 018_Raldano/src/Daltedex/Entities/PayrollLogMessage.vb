' Holds one numbered message text for an employee within a payroll log, linked back to that log
' and employee.
Namespace Daltedex.Entities

Public Class PayrollLogMessage

    Public Property LogID As Integer
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property MessageID As Integer
    Public Property MessageDescription As String

    Public Overridable Property Employee As Employee
    Public Overridable Property PayrollLog As PayrollLog

End Class

End Namespace
