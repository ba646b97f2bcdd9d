' Holds a cluster code, property code and integer unit ID, with no behaviour.
Namespace Daltedex.Business.Reports
Public Class AdminUnitFilterView
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property UnitID() As Integer
End Class
End Namespace
