' Records a movement's change from an old to a new occupation within one property and when it
' starts; both codes navigate to Occupation entries.
Namespace Daltedex.Entities
Public Class EmployeeMovementOccupation
    Public Property ClusterCode As String
    Public Property MovementID As Integer
    Public Property StartDate As Date
    Public Property PropertyCode As String
    Public Property OldOccupationCode As String
    Public Property NewOccupationCode As String

    Public Overridable Property EmployeeMovement As EmployeeMovement
    Public Overridable Property NewOccupation As Occupation
    Public Overridable Property OldOccupation As Occupation

End Class
End Namespace
