Partial Public Class Table

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    Public Shared Function GetDropPrimaryKeyConstraintCommandText _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String) As String

        'Step1: Define command text
        Dim SQLCommandText As String = ""

        'Step2: Get Primary Key Name
        Dim PrimaryKeyName As String = GetPrimaryKeyConstraintName(SQLConnection, TableName)

        'Step3: Command Text 
        If PrimaryKeyName IsNot Nothing Then
            ' Without a primary key the text stays empty.
            SQLCommandText = "Alter Table [" & Replace(TableName, "]", "]]") & "] Drop Constraint [" & Replace(PrimaryKeyName, "]", "]]") & "]"
        End If

        Return SQLCommandText

    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    Public Shared Sub DropPrimaryKeyConstraint _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String)
        'Define new sql command text
        Dim SQLCommandText As String = ""
        'Define new sql command text for specific primary key that has specific table name 
        Dim PrimaryKeyName As String = GetPrimaryKeyConstraintName(SQLConnection, TableName)
        ' The key name is looked up here and again inside
        ' GetDropPrimaryKeyConstraintCommandText.
        If PrimaryKeyName IsNot Nothing Then
            'Drop constraint
            SQLCommandText = GetDropPrimaryKeyConstraintCommandText(SQLConnection, TableName)
            'execute qeury
            Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
        End If
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection">
    ''' 
    ''' </param>
    ''' <param name="TableName"></param>
    ''' <param name="ConstraintName"></param>
    ''' <param name="PrimaryKeys"></param>
    Public Shared Sub AddPrimaryKeyConstraint _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String, _
     ByVal ConstraintName As String, ByVal PrimaryKeys As String)
        'Define new sql command text
        Dim SQLCommandText As String = ""
        'Define new sql command text for specific primary key that has specific table name 
        Dim PrimaryKeyName As String = GetPrimaryKeyConstraintName(SQLConnection, TableName)
        ' A key is added only when the table has none. Otherwise the call does nothing.
        If PrimaryKeyName Is Nothing Then
            ' PrimaryKeys is inserted as given, so the caller supplies an already quoted list,
            ' e.g. "[Id],[LineNo]".
            SQLCommandText = GetAddPrimaryKeyConstraintCommandText(TableName, ConstraintName, PrimaryKeys)
            'execute qeury
            Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
        End If
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    Public Shared Sub DropTable _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String)
        ' A missing table is ignored rather than raising an error.
        If TableExists(SQLConnection, TableName) = False Then Exit Sub
        Dim SQLCommandText As String = ""
        SQLCommandText = GetDropTableCommandText(TableName)
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    ''' <param name="TableColumns"></param>
    ''' <param name="TablePrimaryKeys"></param>
    Public Shared Sub AddTable _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String, _
     ByVal TableColumns As List(Of String), ByVal TablePrimaryKeys As List(Of String), ByVal TextImage_ON As Boolean)
        ' An existing table is left unchanged, even when its columns differ from TableColumns.
        If TableExists(SQLConnection, TableName) = True Then Exit Sub
        Dim SQLCommandText As String = ""
        SQLCommandText = GetAddTableCommandText _
        (TableName, TableColumns, TablePrimaryKeys, TextImage_ON)
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    '''''
    ''' These functions return sql command 
    ''' without doing any changes on database with them
    '''''

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="TableName"></param>
    ''' <param name="ConstraintName"></param>
    ''' <param name="PrimaryKeys"></param>
    ''' <returns></returns>
    Public Shared Function GetAddPrimaryKeyConstraintCommandText _
    (ByVal TableName As String, ByVal ConstraintName As String, ByVal PrimaryKeys As String) As String

        'Step1: Define command text
        Dim SQLCommandText As String = ""

        'Step2: Command Text 
        SQLCommandText = "Alter Table [" & Replace(TableName, "]", "]]") & "] With Check Add Constraint [" & Replace(ConstraintName, "]", "]]") & "]" & _
        " Primary Key Clustered (" & PrimaryKeys & ")"

        Return SQLCommandText

    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    Private Shared Function GetDropTableCommandText _
    (ByVal TableName As String) As String

        'Step1: Define command text
        Dim SQLCommandText As String = ""

        'Step2: Command Text 
        SQLCommandText = "Drop Table [" & Replace(TableName, "]", "]]") & "]"

        Return SQLCommandText

    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="TableName"></param>
    ''' <param name="TableColumns"></param>
    ''' <param name="TablePrimaryKeys"></param>
    ''' <returns></returns>
    Private Shared Function GetAddTableCommandText _
    (ByVal TableName As String, ByVal TableColumns As List(Of String), _
     ByVal TablePrimaryKeys As List(Of String), ByVal TextImage_ON As Boolean) As String

        'Step1: Define command text
        Dim SQLCommandText As String = ""

        'Step2: Command Text 
        SQLCommandText = "Create Table [" & Replace(TableName, "]", "]]") & "]("
        For i As Integer = 0 To TableColumns.Count - 1
            ' Each entry is a full column definition such as "[Id] int NOT NULL", inserted
            ' unquoted. The trailing comma lets the constraint follow.
            SQLCommandText &= " " & TableColumns(i) & ","
        Next

        ' The key is named PK_ plus the table name, the same name that RenameTable gives after
        ' a rename.
        SQLCommandText &= " Constraint [PK_" & Replace(TableName, "]", "]]") & "] Primary Key Clustered ("
        For j As Integer = 0 To TablePrimaryKeys.Count - 1
            SQLCommandText &= " [" & Replace(TablePrimaryKeys(j), "]", "]]") & "] ASC"
            ' A comma goes between keys only. For example, Id and LineNo give " [Id] ASC,
            ' [LineNo] ASC".
            If j <> TablePrimaryKeys.Count - 1 Then
                SQLCommandText &= ","
            End If
        Next
        ' This ON [PRIMARY] places the clustered key's index.
        SQLCommandText &= ") WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]"

        ' The ")" closes the column list, and this ON [PRIMARY] places the table. TEXTIMAGE_ON
        ' also puts large-value columns on PRIMARY.
        SQLCommandText = SQLCommandText & ") ON [PRIMARY]" & IIf(TextImage_ON, " TEXTIMAGE_ON [PRIMARY]", "")

        Return SQLCommandText

    End Function

    ''' <summary>
    ''' Return Related SQL Command 
    ''' but not Executed 
    ''' </summary>
    ''' <param name="OldTableName"></param>
    ''' <param name="NewTableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetRenameTableCommandText _
    (ByVal OldTableName As String, ByVal NewTableName As String) As String

        'Declare SubStringText
        Dim SQLCommandText As String = ""

        ' sp_rename takes the current name first. The new name is passed as a plain literal,
        ' not bracketed, because sp_rename uses it as the name verbatim.
        SQLCommandText = "exec sp_rename '" & Replace(OldTableName, "'", "''") & "','" & Replace(NewTableName, "'", "''") & "'"

        Return SQLCommandText

    End Function


    ''' <summary>
    ''' Return Related SQL Command 
    ''' but not Executed 
    ''' </summary>
    ''' <param name="NewPrimaryKeyName"></param>
    ''' <param name="OldPrimaryKeyName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetRenamePrimaryKeyCommandText _
    (ByVal NewPrimaryKeyName As String, ByVal OldPrimaryKeyName As String) As String

        'Step1: Declare new sql command text
        Dim SQLCommandText As String = ""

        'Step2:Command text 
        SQLCommandText = "exec sp_rename '" & Replace(OldPrimaryKeyName, "'", "''") & "','" & Replace(NewPrimaryKeyName, "'", "''") & "'"

        Return SQLCommandText

    End Function

End Class
