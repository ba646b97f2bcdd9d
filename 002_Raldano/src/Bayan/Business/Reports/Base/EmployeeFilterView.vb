' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeFilterView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Employee report criteria; UnitID is an Integer, so it is 0 when unset.
''' </summary>
Public Class EmployeeFilterView
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property EmployeeTypeCode As String

    Public Property UnitID As Integer

    Public Property EmployeeNumber As String

    Public Property OccupationCode As String

    Public Property CanViewSalaries As Boolean

    Public Property PayMonth As String
End Class

End Namespace
