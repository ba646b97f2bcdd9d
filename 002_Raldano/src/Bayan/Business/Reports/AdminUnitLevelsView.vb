' Holds one unit's code, ID, name and level within a cluster and property, plus the code, name and
' record order recorded for each of Level1 to Level3.
Namespace Bayan.Business.Reports
Public Class AdminUnitLevelsView

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property UnitCode As String
    Public Property UnitID As Int32
    Public Property UnitName As String
    Public Property UnitLevel As Int32
    Public Property Level1UnitCode As String
    Public Property Level1UnitName As String
    ''' <summary>
    ''' Record orders are Nullable, so a level can have a code and name but no order value.
    ''' </summary>
    Public Property Level1RecordOrder As Nullable(Of Int32)
    Public Property Level2UnitCode As String
    Public Property Level2UnitName As String
    Public Property Level2RecordOrder As Nullable(Of Int32)
    Public Property Level3UnitCode As String
    Public Property Level3UnitName As String
    Public Property Level3RecordOrder As Nullable(Of Int32)

End Class
End Namespace
