' Holds the basic salary before and after a movement, the increase amount and the date it starts.
Namespace Daltedex.Entities
Public Class EmployeeMovementIncreas

    Public Property ClusterCode As String

    Public Property MovementID As Integer

    ''' <summary>
    ''' Old salary, increase and new salary are three separately stored values; nothing in this
    ''' class computes one from the others.
    ''' </summary>
    Public Property OldBasicSalary As Decimal

    Public Property IncreaseAmount As Decimal

    Public Property NewBasicSalary As Decimal

    Public Property StartDate As Date

    Public Overridable Property EmployeeMovement As EmployeeMovement
    ''' <summary>
    ''' The increase of this movement, read from IncreaseAmount.
    ''' </summary>
    Public ReadOnly Property Increas As Decimal
        Get
            Return IncreaseAmount
        End Get
    End Property
End Class
End Namespace
