' Plain property holder for one unit row used by reports.
Namespace Daltedex.Business.Reports.ReportViews
Public Class AdminUnitView
    Public Property UnitID As Integer
    Public Property UnitCode As String
    Public Property ParentUnitID As Nullable(Of Integer)
    ''' <summary>
    ''' Same type as its owner, so parents can nest as a chain.
    ''' </summary>
    Public Property ParentLevelUnit As AdminUnitView
    Public Property UnitName As String
    Public Property RecordOrder As Nullable(Of Integer)
    Public Property UnitLevel As Integer
End Class
End Namespace
