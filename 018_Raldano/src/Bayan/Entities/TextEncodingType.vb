' Lookup of encoding types per cluster by EncodingTypeID. ExternalInterfaces starts as an empty
' HashSet, so a new instance never holds a Nothing collection.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
    Public Class TextEncodingType
        Public Sub New()
            Me.ExternalInterfaces = New HashSet(Of ExternalInterface)
        End Sub

        Public Property ClusterCode As String
        Public Property EncodingTypeID As Integer
        Public Property EncodingTypeName As String

        Public Overridable Property Cluster As Cluster
        Public Overridable Property ExternalInterfaces As ICollection(Of ExternalInterface)
    End Class
End Namespace
