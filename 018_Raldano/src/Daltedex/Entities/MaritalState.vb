' Describes one marital state at cluster level, with separate male and female names in both
' languages, and lists every record that refers to it. Some related types appear twice: employees,
' and employee movement contract marital states, each have two collections, told apart by the
' suffix that names the referring code (ContractMaritalStateCode, or the old and new contract
' codes). The constructor sets all eight collections to empty HashSets.
Namespace Daltedex.Entities
Public Class MaritalState

#Region "Constructor"
    ''' <summary>
    ''' Initializing the collections here means a new instance never returns Nothing for any of
    ''' them.
    ''' </summary>
    Public Sub New()
        EmployeeMovementContractMaritalStates_NewContractMaritalStateCode = New HashSet(Of EmployeeMovementContractMaritalState)
        EmployeeMovementContractMaritalStates_OldContractMaritalStateCode = New HashSet(Of EmployeeMovementContractMaritalState)
        Employees = New HashSet(Of Employee)
        Employees_ContractMaritalStateCode = New HashSet(Of Employee)
        IncomeTaxPersonalExemptions = New HashSet(Of IncomeTaxPersonalExemption)
        PropertyAllowances = New HashSet(Of PropertyAllowance)
        PropertyDeductions = New HashSet(Of PropertyDeduction)
        IncomeTaxFamilyExemptions = New HashSet(Of IncomeTaxFamilyExemption)
    End Sub
#End Region

#Region "Properties"
    Public Property ClusterCode As String
    ''' <summary>
    ''' There is no PropertyCode, so each marital state is shared by all properties of the cluster.
    ''' </summary>
    Public Property MaritalStateCode As String
    ''' <summary>
    ''' The M and F suffixes hold the male and female forms of the name.
    ''' </summary>
    Public Property MaritalStateNameM As String
    Public Property MaritalStateNameF As String
    Public Property MaritalStateNameAlternateM As String
    Public Property MaritalStateNameAlternateF As String

    Public Overridable Property Cluster As Cluster
    ''' <summary>
    ''' The _New and _Old suffixes keep apart the two roles a movement contract row can give this
    ''' state.
    ''' </summary>
    Public Overridable Property EmployeeMovementContractMaritalStates_NewContractMaritalStateCode As ICollection(Of EmployeeMovementContractMaritalState)
    Public Overridable Property EmployeeMovementContractMaritalStates_OldContractMaritalStateCode As ICollection(Of EmployeeMovementContractMaritalState)
    ''' <summary>
    ''' Employees and Employees_ContractMaritalStateCode hold the same element type, so code that
    ''' adds an employee must choose by which of its codes points here.
    ''' </summary>
    Public Overridable Property Employees As ICollection(Of Employee)
    Public Overridable Property Employees_ContractMaritalStateCode As ICollection(Of Employee)
    Public Overridable Property IncomeTaxPersonalExemptions As ICollection(Of IncomeTaxPersonalExemption)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction)
    Public Overridable Property IncomeTaxFamilyExemptions As ICollection(Of IncomeTaxFamilyExemption)
#End Region

End Class
End Namespace
