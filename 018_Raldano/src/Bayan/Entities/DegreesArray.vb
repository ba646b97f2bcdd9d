' Tags a degree code in a cluster with a SessionID, in the same shape as DeductionsArray.
Namespace Bayan.Entities
Public Class DegreesArray

#Region "Columns Mapping"
    Public Property ClusterCode As String

    Public Property DegreeCode As String

    Public Property SessionID As String
#End Region

#Region "Relationship Mapping"
    Public Overridable Property Degree As Degree
#End Region
End Class
End Namespace
