' Records a movement's move from an old to a new admin unit within one property and when it takes
' effect.
Namespace Daltedex.Entities
Public Class EmployeeMovementUnit
    Public Property ClusterCode As String
    Public Property MovementID As Int32

    Public Property StartDate As System.DateTime
    Public Property PropertyCode As String
    ''' <summary>
    ''' Unit IDs are plain integers, so both sides always hold a value.
    ''' </summary>
    Public Property OldUnitID As Int32
    Public Property NewUnitID As Int32

    Public Overridable Property NewAdminUnit As AdminUnit
    Public Overridable Property OldAdminUnit As AdminUnit

    Public Overridable Property EmployeeMovement As EmployeeMovement

End Class
End Namespace
