' Records whether one employee has ticked one EmploymentCheckList item, joining an Employee to
' that item; Checked starts False until something sets it.
Namespace Bayan.Entities
Public Class EmployeeCheckList
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property CLCode As Int32
    Public Property Checked As Boolean = False
    Public Overridable Property Employee As Employee
    Public Overridable Property EmploymentCheckList As EmploymentCheckList
End Class
End Namespace
