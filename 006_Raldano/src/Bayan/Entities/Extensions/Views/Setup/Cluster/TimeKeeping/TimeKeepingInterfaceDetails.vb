Imports Raldano.Bayan.Domains
Imports Raldano.Static.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Cluster.TimeKeeping
''' <summary>
''' Represents a limited view for the interface details, including the field value
''' specified for the current cluster
''' </summary>
Public Class TimeKeepingInterfaceDetails

    ''' <summary>
    ''' Gets or Sets The Cluster Code
    ''' </summary>
    Public Property ClusterCode As String
    ''' <summary>
    ''' Gets or Sets the interface id
    ''' </summary>
    Public Property InterfaceID As Integer
    ''' <summary>
    ''' Gets or Sets the Field Position
    ''' </summary>
    Public Property FieldPosition As Integer

    ''' <summary>
    ''' Gets or Sets the interface custom field value
    ''' </summary>
    Public Property FieldValue As String

    ''' <summary>
    ''' Gets or Sets the field size
    ''' </summary>
    Public Property FieldSize As Integer

    ''' <summary>
    ''' Gets or Sets the field format
    ''' </summary>
    Public Property FieldFormat As String

End Class
End Namespace
