' Holds a property's overtime settings: an accrual switch, a switch for multiplying accrued days
' by the rate, a default compensation method and optional fixed days.
Namespace Daltedex.Entities

Public Class OvertimeSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AccrueOvertime As Boolean = False
    Public Property MultiplyAccrualOvertimeDaysbyOvertimeRate As Boolean = False
    ''' <summary>
    ''' Starts at 1, so a new setup refers to method ID 1 until set.
    ''' </summary>
    Public Property DefaultCompensationMethodID As Integer = 1
    Public Property FixedOvertimeDays As Nullable(Of Decimal)

    Public Overridable Property [Property] As [Property]
    Public Overridable Property OvertimeCompensationMethod As OvertimeCompensationMethod

End Class

End Namespace
