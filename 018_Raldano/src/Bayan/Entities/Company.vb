' Describes a company by code and names, with a master cluster code, an optional grouping GUID, a
' collection of clusters and a single Cluster reference.
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
Public Class Company

    Public Property CompanyCode As String

    Public Property CompanyName As String

    Public Property CompanyNameAlternate As String

    Public Property MasterClusterCode As String

    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.Contract.vb (the company grouping of 003 PR.OvertimeRatesAndLoanPayments.vb).
    Public Property CompanyGrouping As Nullable(Of Guid)

    ''' <summary>
    ''' Clusters starts as an empty HashSet, while Cluster is a single reference next to it.
    ''' </summary>
    Public Overridable Property Clusters As ICollection(Of Cluster) = New HashSet(Of Cluster)

    Public Overridable Property Cluster As Cluster

End Class
End Namespace
