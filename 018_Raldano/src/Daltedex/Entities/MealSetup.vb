' Holds the meal settings of one property: an optional daily meals limit and a default meal slip
' format.
Namespace Daltedex.Entities
Public Class MealSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property DailyMealsLimit As Nullable(Of Integer)
    Public Property DefaultMealSlipFormat As String

    Public Overridable Property [Property] As [Property]
End Class
End Namespace
