' Records a movement's old and new service charge settings: SCPoints, whether a fixed SCAmount
' applies, that amount, and the start date.
Namespace Daltedex.Entities
Public Class EmployeeMovementServiceCharge
    Public Property ClusterCode As String
    Public Property MovementID As Int32
    ''' <summary>
    ''' Nothing assigned to a Decimal yields 0, so both point values start at zero.
    ''' </summary>
    Public Property OldSCPoints As Decimal = Nothing
    Public Property NewSCPoints As Decimal = Nothing
    Public Property OldFixedSCAmount As Boolean = False
    Public Property NewFixedSCAmount As Boolean = False
    Public Property OldSCAmount As Nullable(Of Decimal)
    Public Property NewSCAmount As Nullable(Of Decimal)
    Public Property StartDate As DateTime



    Public Overridable Property EmployeeMovement As EmployeeMovement
End Class
End Namespace
