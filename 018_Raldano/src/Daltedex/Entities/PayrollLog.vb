' Records one payroll log for a pay month under an integer LogID, with optional start and end
' times, comments and two social security salary flags. It collects the per-employee states and
' messages that carry the same LogID.
Namespace Daltedex.Entities

Public Class PayrollLog

    Public Property LogID As Integer
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' Both times are nullable, so a log can exist before either is known; check HasValue before
    ''' comparing them.
    ''' </summary>
    Public Property StartTime As Nullable(Of Date)
    Public Property EndTime As Nullable(Of Date)
    Public Property Comments As String
    Public Property CalculateSocialSecuritySalary As Boolean = False
    Public Property CalculateSocialSecuritySalaryForNewHires As Boolean = False

    Public Overridable Property Employee As Employee
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property PayrollLogEmployees As ICollection(Of PayrollLogEmployee) = New HashSet(Of PayrollLogEmployee)
    Public Overridable Property PayrollLogMessages As ICollection(Of PayrollLogMessage) = New HashSet(Of PayrollLogMessage)

End Class

End Namespace
