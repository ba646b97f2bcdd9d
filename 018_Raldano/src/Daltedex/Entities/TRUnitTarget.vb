' A per-employee target for one admin unit and one year; TargetPerEmployee is nullable, so a year
' may have no target.
Namespace Daltedex.Entities
Public Class TRUnitTarget
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property UnitID As Integer
    Public Property TargetYear As Integer
    Public Property TargetPerEmployee As System.Nullable(Of Integer)

    Public Overridable Property AdminUnit As AdminUnit
End Class
End Namespace
