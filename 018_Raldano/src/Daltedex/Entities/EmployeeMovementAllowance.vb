' Records how a movement changes one allowance: the old and new amounts, the increase and the date
' the change takes effect.
Namespace Daltedex.Entities

    Public Class EmployeeMovementAllowance

#Region "Columns"
        Public Property ClusterCode As String
        Public Property MovementID As Integer
        Public Property PropertyCode As String
        Public Property AllowanceCode As String
        ''' <summary>
        ''' Old and new amounts are nullable, while the increase always holds a value.
        ''' </summary>
        Public Property OldAllowanceAmount As Nullable(Of Decimal)
        Public Property AllowanceIncreaseAmount As Decimal
        Public Property NewAllowanceAmount As Nullable(Of Decimal)
        Public Property StartDate As Date
#End Region

#Region "Navigation Properties"
        Public Overridable Property Allowance As Allowance
        Public Overridable Property EmployeeMovement As EmployeeMovement
#End Region

    End Class

End Namespace
