Imports Raldano.Bayan.Domains
Imports Raldano.Static.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Cluster.TimeKeeping
''' <summary>
''' Represents the time keeping interface details
''' </summary>
Public Class TimeKeepingInterfaceLeave
    ''' <summary>
    ''' Gets or sets the Cluster Code
    ''' </summary>
    ''' <returns>Cluster Code</returns>
    Public Property ClusterCode As String
    ''' <summary>
    ''' Gets or sets the interface id
    ''' </summary>
    Public Property InterfaceID As Integer
    ''' <summary>
    ''' Gets or sets the property code
    ''' </summary>
    Public Property PropertyCode As String
    ''' <summary>
    ''' Gets or sets the Property Name
    ''' </summary>
    Public Property PropertyName As String
    ''' <summary>
    ''' Gets or Sets the property name alternate
    ''' </summary>
    Public Property PropertyNameALternate As String
    ''' <summary>
    ''' Gets or Sets the vacation type code
    ''' </summary>
    Public Property VacationTypeCode As String
    ''' <summary>
    ''' Gets or Sets the vacation type name
    ''' </summary>
    Public Property VacationTypeName As String
    ''' <summary>
    ''' Gets or Sets the vacation type name Alternate
    ''' </summary>
    Public Property VacationTypeNameAlternate As String
    ''' <summary>
    ''' Gets or Sets the In Record type
    ''' </summary>
    Public Property InRecordCode As String
    ''' <summary>
    ''' Gets or Sets the Out Record Code type
    ''' </summary>
    Public Property OutRecordCode As String

End Class
End Namespace
