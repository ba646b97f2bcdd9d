' Pairs a foreign key's name with its foreign-key column name and primary column name.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class ForeignKeyDetail
        Public Property ForeignKeyName As String
        Public Property ForeignKeyColumnName As String
        Public Property PrimaryColumnName As String
    End Class
End Namespace
