' Bayan copy of the Daltedex report file Daltedex/Business/Reports/FilterView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Occupation reports filter only by cluster, property and occupation.
''' </summary>
Public Class OccupationFilterView
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property OccupationCode As String
End Class


''' <summary>
''' Holds the same criteria as EmployeeFilterView; the two are separate types.
''' </summary>
Public Class FilterView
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
