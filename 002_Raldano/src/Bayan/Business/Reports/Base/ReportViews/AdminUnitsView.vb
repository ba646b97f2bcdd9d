' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/AdminUnitsView.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.HR
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' Each level inherits the columns of the level above, so one flat row carries the whole unit path.
''' </summary>
Public Class Level2AdminUnitView
    Inherits Level1AdminUnitView

    Public Property Level2UnitCode() As String
    Public Property Level2UnitName() As String
    ''' <summary>
    ''' Nullable, so a unit can have no order value.
    ''' </summary>
    Public Property Level2RecordOrder() As Integer?

End Class

Public Class Level3AdminUnitView
    Inherits Level2AdminUnitView

    Public Property Level3UnitCode() As String
    Public Property Level3UnitName() As String
    Public Property Level3RecordOrder() As Integer?

End Class
End Namespace
