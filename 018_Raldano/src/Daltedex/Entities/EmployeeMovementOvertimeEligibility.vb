' Records a movement's before and after overtime eligibility, with the compensation method on each
' side and the date the change starts.
Namespace Daltedex.Entities
Public Class EmployeeMovementOvertimeEligibility
    Public Property ClusterCode As String
    Public Property MovementID As Int32
    Public Property OldEligibleForOvertime As Boolean = False
    Public Property NewEligibleForOvertime As Boolean = False
    Public Property StartDate As DateTime
    ''' <summary>
    ''' The method IDs are nullable; each navigates to an OvertimeCompensationMethod through the
    ''' property named after it below.
    ''' </summary>
    Public Property OldOvertimeCompensationMethodID As Nullable(Of Int32)
    Public Property NewOvertimeCompensationMethodID As Nullable(Of Int32)

    Public Overridable Property EmployeeMovement As EmployeeMovement

    Public Overridable Property OvertimeCompensationMethod_NewOvertimeCompensationMethodID As OvertimeCompensationMethod
    Public Overridable Property OvertimeCompensationMethod_OldOvertimeCompensationMethodID As OvertimeCompensationMethod
End Class
End Namespace
