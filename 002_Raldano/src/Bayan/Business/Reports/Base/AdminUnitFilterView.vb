' Bayan copy of the Daltedex report file Daltedex/Business/Reports/AdminUnitFilterView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
Public Class AdminUnitFilterView
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    ''' <summary>
    ''' UnitID is an Integer, so a unit that was never set reads as 0, not Nothing.
    ''' </summary>
    Public Property UnitID() As Integer
End Class
End Namespace
