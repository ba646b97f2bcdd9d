' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeTypeFilterView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
Public Class EmployeeTypeFilterView
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property EmployeeTypeCode() As String
    ''' <summary>
    ''' A Boolean defaults to False, so a type built without this set reports no salary access.
    ''' </summary>
    Public Property CanViewSalaries() As Boolean
End Class
End Namespace
