' Carries one unit's yearly employee count, attendance, per-employee target and achieved hours,
' scoped by cluster and property code. It only stores values and computes nothing.
Namespace Bayan.Business.Reports.Views.BuiltIn.Training
    Public Class TrainingTargetDescrepancy

        Property ClusterCode As String

        Property PropertyCode As String

        Property UnitID As Integer

        Property UnitName As String

        Property UnitNameAlternate As String

        Property TargetYear As Integer

        Property EmployeeCount As Integer

        Property Attendance As Decimal

        Property TargetPerEmployee As Decimal

        Property AcheavedTrainingHours As Decimal

    End Class

End Namespace
