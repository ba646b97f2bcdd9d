' One budget row for a unit occupation and year. MaxCount, MinPay and MaxPay are Nullable, so
' Nothing means unset, while BudgetYear and UnitID default to 0.
Namespace Daltedex.Entities
Public Class Budget
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property BudgetYear As Integer
    Public Property UnitID As Integer
    Public Property OccupationCode As String
    Public Property MaxCount As Nullable(Of Integer)
    Public Property MinPay As Nullable(Of Decimal)
    Public Property MaxPay As Nullable(Of Decimal)

    Public Overridable Property UnitOccupation As UnitOccupation
End Class
End Namespace
