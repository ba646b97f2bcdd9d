' Stores one employee's state within a payroll log, keyed by LogID plus cluster, property and
' employee number, with a StateID linked to a log state and free comments.
Namespace Daltedex.Entities

Public Class PayrollLogEmployee

    Public Property LogID As Integer
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property StateID As Integer
    Public Property Comments As String

    Public Overridable Property Employee As Employee
    Public Overridable Property PayrollLog As PayrollLog
    Public Overridable Property PayrollLogState As PayrollLogState

End Class

End Namespace
