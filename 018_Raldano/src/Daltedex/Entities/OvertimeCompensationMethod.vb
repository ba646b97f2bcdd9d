' Names an overtime compensation method per cluster by integer ID. It collects the employees,
' grades, overtime setups, overtime records and employee movement records that refer to it, each
' collection starting as an empty HashSet.
Namespace Daltedex.Entities

Public Class OvertimeCompensationMethod
    Public Property ClusterCode As String
    Public Property CompensationMethodID As Integer
    Public Property CompensationMethodName As String
    Public Property CompensationMethodNameAlternate As String

    Public Overridable Property Cluster As Cluster
    ''' <summary>
    ''' Two collections of the same type, split by the New and Old method ID suffixes, so one
    ''' movement record can appear in either or both.
    ''' </summary>
    Public Overridable Property EmployeeMovementOvertimeEligibilities_NewOvertimeCompensationMethodID As ICollection(Of EmployeeMovementOvertimeEligibility) = New HashSet(Of EmployeeMovementOvertimeEligibility)
    Public Overridable Property EmployeeMovementOvertimeEligibilities_OldOvertimeCompensationMethodID As ICollection(Of EmployeeMovementOvertimeEligibility) = New HashSet(Of EmployeeMovementOvertimeEligibility)
    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)
    Public Overridable Property Grades As ICollection(Of Grade) = New HashSet(Of Grade)
    Public Overridable Property OvertimeSetups As ICollection(Of OvertimeSetup) = New HashSet(Of OvertimeSetup)
    ''' <summary>
    ''' EmployeeMovementGrades and EmployeeMovementGrades1 are separate collections of the same
    ''' type, and their names alone do not tell them apart.
    ''' </summary>
    Public Overridable Property EmployeeMovementGrades As ICollection(Of EmployeeMovementGrade) = New HashSet(Of EmployeeMovementGrade)
    Public Overridable Property EmployeeMovementGrades1 As ICollection(Of EmployeeMovementGrade) = New HashSet(Of EmployeeMovementGrade)
    Public Overridable Property Overtimes As ICollection(Of Overtime) = New HashSet(Of Overtime)

End Class

End Namespace
