' Holds the before and after bonus eligibility of one movement and the date the new value starts;
' both flags start False.
Namespace Daltedex.Entities

    Public Class EmployeeMovementBonusEligibility

#Region "Columns"
        Public Property ClusterCode As String
        Public Property MovementID As Integer
        Public Property OldEligibleForBonus As Boolean = False
        Public Property NewEligibleForBonus As Boolean = False
        Public Property StartDate As Date
#End Region

#Region "Navigation Properties"
        Public Overridable Property EmployeeMovement As EmployeeMovement
#End Region

    End Class

End Namespace
