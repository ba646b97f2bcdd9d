' Describes a foreign key between two tables, with its cascade delete and update flags, its target
' column and its column details.
Namespace Bayan.Entities.Extensions.AnonymousTypes

    Public Class FKConstraint
        Public Property ForeignKeyName As String
        Public Property ForeignKeyTableName As String
        Public Property PrimaryTableName As String
        Public Property CascadeDelete As Boolean
        Public Property CascadeUpdate As Boolean

        Public Property ForeigKeyDetails As List(Of ForeignKeyDetail)
        Public Property TargetColumnName As String

        ''' <summary>
        ''' Starts the details list empty so callers can add to it directly.
        ''' </summary>
        Public Sub New()
            Me.ForeigKeyDetails = New List(Of ForeignKeyDetail)()
        End Sub
    End Class

End Namespace
