' Records a movement's change from an old to a new employee type within one property, with its
' start date; each code navigates to an EmployeeType.
Namespace Daltedex.Entities
Public Class EmployeeMovementEmployeeType
    Public Property ClusterCode As String
    Public Property MovementID As Integer
    Public Property StartDate As Date
    Public Property PropertyCode As String
    Public Property OldEmployeeTypeCode As String
    Public Property NewEmployeeTypeCode As String

    Public Overridable Property EmployeeMovement As EmployeeMovement
    Public Overridable Property NewEmployeeType As EmployeeType
    Public Overridable Property OldEmployeeType As EmployeeType
End Class
End Namespace
