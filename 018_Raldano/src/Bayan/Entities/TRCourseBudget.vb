' Records a Cost for a course, a BudgetYear and an ItemCode. Cost is nullable, so Nothing means no
' amount is given.
Namespace Bayan.Entities
Public Class TRCourseBudget

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCode As String
    Public Property BudgetYear As Integer
    Public Property ItemCode As String
    Public Property Cost As Decimal?
    Public Overridable Property TRCostItem As TRCostItem
    Public Overridable Property TRCours As TRCours
    Public Overridable Property [Property] As [Property]

End Class
End Namespace
