Imports System.Data
Imports System.Data.SqlClient

Public Class DefaultConstraint
    Public Shared Function GetDefaultConstraintName(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String) As Object
        ' Default objects (type 'D') on user tables (type 'U') are tied to the column through
        ' syscolumns.cdefault. No row means the column has no default, and callers test for
        ' Nothing.
        Dim CommandText As String = "" _
                                    & "Select a.name From sysobjects a Inner Join sysobjects b On " _
                                    & "a.parent_obj = b.id And " _
                                    & "a.type = 'D' And b.type = 'U' " _
                                    & "Inner Join syscolumns c On " _
                                    & "c.id = b.id AND c.cdefault = a.id " _
                                    & "Where " _
                                    & "c.name = '" & Replace(ColumnName, "'", "''") & "' And b.name = '" & Replace(TableName, "'", "''") & "'"
        Dim ConstraintName As String = CStr(Command.ExecuteScalarCommand(SQLConnection, CommandText))
        Return ConstraintName
    End Function
    Public Shared Sub DropDefaultConstraint(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String)
        Dim CommandText As String = ""
        Dim ConstraintName As String = CStr(GetDefaultConstraintName(SQLConnection, TableName, ColumnName))
        ' A column with no default is left as it is.
        If Not ConstraintName Is Nothing Then
            CommandText = GetDropDefaultConstraintCommandText(TableName, ConstraintName)
            Command.ExecuteNonQueryCommand(SQLConnection, CommandText)
        End If
    End Sub
    Public Shared Sub AddDefaultConstraint(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String, ByVal DefaultValue As String)
        Dim CommandText As String = ""
        Dim ConstraintName As String = CStr(GetDefaultConstraintName(SQLConnection, TableName, ColumnName))
        ' An existing default is kept and DefaultValue is ignored. To replace a default, drop it
        ' first.
        If ConstraintName Is Nothing Then
            CommandText = GetAddDefaultConstraintCommandText(TableName, ColumnName, DefaultValue)
            Command.ExecuteNonQueryCommand(SQLConnection, CommandText)
        End If
    End Sub
    Private Shared Function GetDropDefaultConstraintCommandText(ByVal TableName As String, ByVal ConstraintName As String) As String
        Dim CommandText As String = ""
        CommandText = "Alter Table " & TableName & " Drop Constraint " & ConstraintName
        Return CommandText
    End Function
    Private Shared Function GetAddDefaultConstraintCommandText(ByVal TableName As String, ByVal ColumnName As String, ByVal DefaultValue As String) As String
        Dim CommandText As String = ""
        ' The constraint is named "DF_" plus the column name.
        CommandText = "Alter Table " & TableName & " Add Constraint DF_" & ColumnName & " default " & DefaultValue & " For " & ColumnName
        Return CommandText
    End Function
End Class
