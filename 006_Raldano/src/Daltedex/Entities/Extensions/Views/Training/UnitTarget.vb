' Plain data holder pairing a unit's names and codes with its parent unit, a target year and a
' per-employee target; it has no logic.
Namespace Daltedex.Entities.Extensions.Views.Training
    Public Class UnitTarget

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property UnitID As Integer

        Public Property UnitName As String

        Public Property UnitNameAlternate As String

        Public Property UnitCodeName As String

        Public Property UnitCodeNameAlternate As String

        ''' <summary>
        ''' Nullable, so it is Nothing when no parent unit is set.
        ''' </summary>
        Public Property ParentUnitID As Integer?

        Public Property ParentUnitName As String

        Public Property ParentUnitNameAlternate As String

        Public Property TargetYear As Integer

        ''' <summary>
        ''' Nullable, so a missing target stays Nothing instead of reading as zero.
        ''' </summary>
        Public Property TargetPerEmployee As Integer?

    End Class
End Namespace
