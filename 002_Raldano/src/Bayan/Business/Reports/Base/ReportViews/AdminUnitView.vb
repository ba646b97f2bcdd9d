' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/AdminUnitView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class AdminUnitView
    Public Property UnitID As Integer
    Public Property UnitCode As String
    Public Property ParentUnitID As Nullable(Of Integer)
    ''' <summary>
    ''' Self-reference lets callers walk up the parent chain; nothing here detects cycles.
    ''' </summary>
    Public Property ParentLevelUnit As AdminUnitView
    Public Property UnitName As String
    Public Property RecordOrder As Nullable(Of Integer)
    Public Property UnitLevel As Integer
End Class
End Namespace
