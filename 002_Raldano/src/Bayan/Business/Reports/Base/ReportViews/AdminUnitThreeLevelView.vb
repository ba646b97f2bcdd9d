' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/AdminUnitThreeLevelView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
    ''' <summary>
    ''' Flat row of admin-unit data: a unit's ID, code, name and record order, a nullable parent ID,
    ''' and a code, name and nullable record order for each of three levels. It has only
    ''' auto-implemented properties and no logic.
    ''' </summary>
    Public Class AdminUnitThreeLevelView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property UnitID As Integer
        Public Property UnitCode As String
        Public Property UnitName As String
        Public Property RecordOrder As String
        Public Property ParentUnitID As Integer?
        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1RecordOrder As Integer?
        Public Property Level2UnitCode As String
        Public Property Level2UnitName As String
        Public Property Level2RecordOrder As Integer?
        Public Property Level3UnitCode As String
        Public Property Level3UnitName As String
        Public Property Level3RecordOrder As Integer?
    End Class
End Namespace
