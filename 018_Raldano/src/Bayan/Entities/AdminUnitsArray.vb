' Ties one AdminUnit, by cluster, property and unit ID, to a SessionID string.
Namespace Bayan.Entities
Public Class AdminUnitsArray
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property UnitID() As Integer
    Public Property SessionID() As String

    Public Overridable Property AdminUnit() As AdminUnit

End Class
End Namespace
