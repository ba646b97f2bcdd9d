' Holds a pairing of a user and a property code as plain read-write properties with no behaviour
' of their own.
Namespace Bayan.Entities.Extensions.Views.Setup.Security
Public Class UserProperty
    Public Property ClusterCode() As String
    Public Property UserID() As Integer
    Public Property PropertyCode() As String
    Public Property PropertyName() As String
    Public Property PropertyNameAlternate() As String
    ''' <summary>
    ''' Nullable, so a row may carry no group at all.
    ''' </summary>
    Public Property GroupID() As System.Nullable(Of Integer)
    Public Property Selected As Boolean
    Public Property EnabledForLogedinUser As Boolean
End Class
End Namespace
