' Links an employee to an employee type, each side with its own property code, and records whether
' that employee may view, modify or add salaries.
Namespace Daltedex.Entities
Public Class EmployeeEmployeeType
    Public Property ClusterCode As String

    Public Property EmployeePropertyCode As String

    Public Property EmployeeNumber As String

    Public Property EmployeeTypePropertyCode As String

    Public Property EmployeeTypeCode As String

    ''' <summary>
    ''' All three salary flags start False, so a new link grants no salary rights until they are
    ''' set.
    ''' </summary>
    Public Property CanViewSalaries As Boolean = False

    Public Property CanModifySalaries As Boolean = False

    Public Property CanAddSalaries As Boolean = False

    Public Overridable Property Employee As Employee

    Public Overridable Property EmployeeType As EmployeeType
End Class
End Namespace
