' Records a movement's change of grade together with the values tied to it, SCPoints, overtime
' eligibility and overtime compensation method, each kept as an old and new pair, plus the start
' date.
Namespace Daltedex.Entities
Public Class EmployeeMovementGrade
    Public Property ClusterCode As String
    Public Property MovementID As Integer
    Public Property StartDate As Date
    Public Property PropertyCode As String
    Public Property OldGradeCode As String
    Public Property NewGradeCode As String
    ''' <summary>
    ''' Unlike the grade codes, these paired values are nullable, so either side may be absent while
    ''' the grade changes.
    ''' </summary>
    Public Property OldSCPoints As Decimal?
    Public Property NewSCPoints As Decimal?
    Public Property OldEligibleForOvertime As Boolean?
    Public Property OldOvertimeCompensationMethodID As Integer?
    Public Property NewEligibleForOvertime As Boolean?
    Public Property NewOvertimeCompensationMethodID As Integer?

    Public Overridable Property EmployeeMovement As EmployeeMovement
    Public Overridable Property NewGrade As Grade
    Public Overridable Property OldGrade As Grade
    Public Overridable Property NewOvertimeCompensationMethod As OvertimeCompensationMethod
    Public Overridable Property OldOvertimeCompensationMethod As OvertimeCompensationMethod

End Class
End Namespace
