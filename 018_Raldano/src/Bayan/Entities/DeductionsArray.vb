' Keeps deduction codes for a cluster and property tagged by a SessionID string, with a reference
' to the Deduction.
Namespace Bayan.Entities
Public Class DeductionsArray

#Region "Columns Mapping"
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property DeductionCode As String

    Public Property SessionID As String


#End Region

#Region "Relationship Mapping"

    Public Overridable Property Deduction As Deduction
#End Region
End Class
End Namespace
