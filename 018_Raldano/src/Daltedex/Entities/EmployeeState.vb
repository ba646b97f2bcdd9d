Namespace Daltedex.Entities
Public Class EmployeeState


    Public Sub New()
        ' Created here so Employees is never Nothing on a new state.
        Me.Employees = New HashSet(Of Employee)()
    End Sub


    Public Property ClusterCode As String
    Public Property EmployeeStateCode As String
    Public Property EmployeeStateName As String
    Public Property EmployeeStateNameAlternate As String

    Public Overridable Property Cluster As Cluster


    Public Overridable Property Employees As ICollection(Of Employee)

    ''' <summary>
    ''' Read and written by payroll code; not a column of the store table.
    ''' </summary>
    Public Property NotHired As Boolean
    Public Property Retirement As Boolean
    Public Property Resignation As Boolean


End Class
End Namespace
