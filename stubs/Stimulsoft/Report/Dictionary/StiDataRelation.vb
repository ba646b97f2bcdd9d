' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' StiDataRelation is one relation of a report's dictionary; StiDataRelationsCollection holds them.
Imports System.Collections.ObjectModel

Namespace Stimulsoft.Report.Dictionary

    Public Class StiDataRelation

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Name As String

    End Class

    Public Class StiDataRelationsCollection
        Inherits Collection(Of StiDataRelation)
    End Class

End Namespace
