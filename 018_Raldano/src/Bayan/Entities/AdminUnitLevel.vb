' Holds a numbered, named level for a property, with main and alternate names and a set of
' BOTCodeSetup entries.
Namespace Bayan.Entities
Public Class AdminUnitLevel
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LevelNumber As Integer
    Public Property LevelName As String
    Public Property LevelNameAlternate As String

    Public Overridable Property [Property] As [Property]

    Public Overridable Property BOTCodeSetups As ICollection(Of BOTCodeSetup) = New HashSet(Of BOTCodeSetup)

End Class
End Namespace
