' Holds an employee's custody of one CustodyItem from CustDate onward, with TurnInDate left
' Nothing while no turn-in date is recorded and Lost starting False.
Namespace Bayan.Entities
Public Class EmployeeCustody
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property CustItemCode As String
    Public Property CustDate As Date
    Public Property Notes As String
    Public Property TurnInDate As Nullable(Of Date)
    Public Property Lost As Boolean = False
    Public Overridable Property CustodyItem As CustodyItem
    Public Overridable Property Employee As Employee
End Class
End Namespace
