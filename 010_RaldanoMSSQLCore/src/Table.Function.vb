Imports System.Data.SqlClient

Partial Public Class Table

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    Public Shared Function GetTableColumns _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String) As List(Of String)

        Dim SQLCommandText As String = "Select c.name as ColumnName"
        SQLCommandText &= " From SysColumns c"
        SQLCommandText &= " Inner Join SysObjects o On c.id=o.id"
        ' The object is matched by name alone, with no type or schema filter. Same-named
        ' objects in other schemas all contribute columns.
        SQLCommandText &= " Where o.name='" & Replace(TableName, "'", "''") & "'"

        'ds object
        Dim dt As DataTable = Command.ExecuteDataAdapterCommand(SQLConnection, SQLCommandText)

        ' ms object
        Dim TableColumns As New List(Of String)

        ' loop on rows that has returned from ds object
        For i As Integer = 0 To dt.Rows.Count - 1
            ' The query has no ORDER BY, so the column order in the list is not guaranteed.
            TableColumns.Add(dt.Rows(i).Item("ColumnName"))
        Next

        Return TableColumns

    End Function


    Public Shared Function GetTableColumnsWithoutComputed _
       (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String) As List(Of String)

        Dim SQLCommandText As String = "Select c.name as ColumnName"
        SQLCommandText &= " From SysColumns c"
        SQLCommandText &= " Inner Join SysObjects o On c.id=o.id"
        ' iscomputed = 0 leaves out computed columns, which cannot be inserted into or
        ' updated.
        SQLCommandText &= " Where o.name='" & Replace(TableName, "'", "''") & "' and c.iscomputed = 0 "

        'ds object
        Dim dt As DataTable = Command.ExecuteDataAdapterCommand(SQLConnection, SQLCommandText)

        ' ms object
        Dim TableColumns As New List(Of String)

        ' loop on rows that has returned from ds object
        For i As Integer = 0 To dt.Rows.Count - 1
            TableColumns.Add(dt.Rows(i).Item("ColumnName"))
        Next

        Return TableColumns

    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    Public Shared Function TableExists _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String) As Boolean
        Dim SQLCommandText As String = ""
        ' xtype 'U' limits the search to user tables. TOP 1 keeps the scalar result the same
        ' when several schemas hold a table of that name.
        SQLCommandText = "Select top 1 T.Name From sysobjects T Where T.name='" & Replace(TableName, "'", "''") & "' and T.xtype='U'"
        Dim Result As Object = Command.ExecuteScalarCommand(SQLConnection, SQLCommandText)
        If Result Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <returns></returns>
    Public Shared Function GetTables(ByVal SQLConnection As System.Data.SqlClient.SqlConnection) As List(Of String)
        'Step1 : text
        Dim SQLCommandText As String = ""
        ' sysdiagrams is a user table created by diagram support, so it is excluded from the
        ' list.
        SQLCommandText = "Select T.Name From sysobjects T Where T.name <> 'sysdiagrams' and T.xtype='U'"

        'Step2: ds object
        Dim Result As DataTable = Command.ExecuteDataAdapterCommand(SQLConnection, SQLCommandText)

        'Step3: output
        Dim Tables As New List(Of String)

        'Step4: loop
        For i As Integer = 0 To Result.Rows.Count - 1
            Tables.Add(Result.Rows(i).Item("Name"))
        Next

        Return Tables

    End Function

    ''' <summary>
    '''  
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPrimaryKeyConstraintName _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String) As String

        'Step1: SQL Command Text 
        Dim SQLCommandText As String = "SELECT b.name FROM sys.sysobjects AS a INNER JOIN"
        SQLCommandText &= " sys.sysobjects AS b ON a.id = b.parent_obj"
        ' a is the table and b its child objects. Only the PK child is selected, so a table
        ' without a primary key yields Nothing.
        SQLCommandText &= " WHERE (a.name ='" & Replace(TableName, "'", "''") & "') AND (b.xtype = 'PK')"

        'Step2 : ms object
        Dim Result As String = Command.ExecuteScalarCommand(SQLConnection, SQLCommandText)

        'Step3 : return
        Return Result

    End Function

    ''' <summary>
    '''  
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPrimaryKeyConstraintColumns _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal TableName As String) As List(Of String)

        'Step1: SQL Command Text 
        Dim SQLCommandText As String = "Select c.name as ColumnName"
        SQLCommandText &= " From syscolumns c Inner Join sysobjects o On c.id = o.id"
        SQLCommandText &= " Inner Join sysindexkeys i  "
        SQLCommandText &= " On o.id = i.id And c.colid = i.colid "
        SQLCommandText &= " Inner Join sysindexes x ON x.id = o.id AND x.indid = i.indid "
        ' The subquery limits the index keys to the index named after the primary key
        ' constraint.
        SQLCommandText &= " AND x.name =(Select a.Name From SysObjects a"
        SQLCommandText &= " Where a.parent_obj = o.ID And xtype = 'PK')"
        SQLCommandText &= " Where (o.name ='" & Replace(TableName, "'", "''") & "')"
        ' keyno gives key order. For example, a key on (OrderId, LineNo) returns OrderId, then
        ' LineNo.
        SQLCommandText &= " order by i.keyno ASC"

        'Step2 : dr object
        Dim Result As DataTable = Command.ExecuteDataAdapterCommand(SQLConnection, SQLCommandText)

        'Step3: ms object
        Dim Columns As New List(Of String)

        'Step4: loop 
        For i As Integer = 0 To Result.Rows.Count - 1
            Columns.Add(Result.Rows(i).Item("ColumnName"))
        Next

        'Step5: return
        Return Columns

    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="OldTableName"></param>
    ''' <param name="NewTableName"></param>
    Public Shared Sub RenameTable _
    (ByVal SQLConnection As System.Data.SqlClient.SqlConnection, ByVal OldTableName As String, ByVal NewTableName As String)
        Dim SQLCommandText As String = ""
        Dim SQLCommandTexts As New List(Of String)

        ' When the old table is absent the command list stays empty and nothing changes.
        If TableExists(SQLConnection, OldTableName) Then

            'Step 1: Drop all Primary Key and ForeignKey that Related to Old Table Name

            'Step 1-1: Delete 
            Dim ForignKeyConstraints As New List(Of ForeignKeyConstraint)
            ' The constraints are read before any command runs, while the old name still
            ' resolves.
            ForignKeyConstraints = ForeignKeyConstraint.GetForignKeysByTableName _
            (SQLConnection, OldTableName, True)
            'We Must delete all Primary Key and Foreign key that related to Specific Table(Solve)

            For i As Integer = 0 To ForignKeyConstraints.Count - 1
                'If Table Alias Then We Do not Allow Them Create Foreign Key 
                'but We must create script that drop foreign key that related to parent
                SQLCommandText = ForeignKeyConstraint.GetDropForeignKeyConstraintCommandText _
                (ForignKeyConstraints(i).ForeignKeyTableName, ForignKeyConstraints(i).ForeignKeyName)
                ' Every drop is queued ahead of the rename, so the rename runs with no foreign
                ' key left between this table and others.
                SQLCommandTexts.Add(SQLCommandText)
            Next

            'Step 1-1: Rename Table Name 
            SQLCommandTexts.Add(GetRenameTableCommandText(OldTableName, NewTableName))


            'Step4 : Add Related Foreign Key
            For i As Integer = 0 To ForignKeyConstraints.Count - 1

                'Step4-1: Command Text 
                Dim ForeignKeys As String = ""
                Dim PrimaryKeys As String = ""
                Dim ForeignKeyTableName As String = ""
                Dim PrimaryTableName As String = ""


                ' Column names are joined and the trailing comma is cut. For example, (A→X)
                ' and (B→Y) give "A,B" and "X,Y". An empty detail list makes Substring(0, -1)
                ' throw.
                For j As Integer = 0 To ForignKeyConstraints(i).ForeigKeyDetails.Count - 1
                    ForeignKeys &= ForignKeyConstraints(i).ForeigKeyDetails(j).ForeignKeyColumnName & ","
                    PrimaryKeys &= ForignKeyConstraints(i).ForeigKeyDetails(j).PrimaryColumnName & ","
                Next
                ForeignKeys = ForeignKeys.Substring(0, ForeignKeys.Length - 1)
                PrimaryKeys = PrimaryKeys.Substring(0, PrimaryKeys.Length - 1)

                ' Either side may be the renamed table, and for a self-reference both are.
                If ForignKeyConstraints(i).ForeignKeyTableName = OldTableName Then
                    ForeignKeyTableName = NewTableName
                Else
                    ForeignKeyTableName = ForignKeyConstraints(i).ForeignKeyTableName
                End If

                If ForignKeyConstraints(i).PrimaryTableName = OldTableName Then
                    PrimaryTableName = NewTableName
                Else
                    PrimaryTableName = ForignKeyConstraints(i).PrimaryTableName
                End If

                ' Constraints are re-created under their own names with the old table name
                ' replaced by the new one. For example, FK_Orders_Customers with Customers
                ' renamed to Clients gives FK_Orders_Clients. Two constraints between the same
                ' pair keep distinct names, so both are added back.
                SQLCommandText = ForeignKeyConstraint.GetAddForeignKeyConstraintCommandText _
                (ForeignKeyTableName, PrimaryTableName, Replace(ForignKeyConstraints(i).ForeignKeyName, _
                OldTableName, NewTableName), ForeignKeys, PrimaryKeys, True, ForignKeyConstraints(i).CascadeUpdate, _
                ForignKeyConstraints(i).CascadeDelete)
                SQLCommandTexts.Add(SQLCommandText)
            Next

            'Add Primary Key If Exists
            Dim PrimaryKeyName As String = GetPrimaryKeyConstraintName(SQLConnection, OldTableName)
            ' The key name is read before the queued commands run, so it is still found under
            ' the old table name. It is renamed to PK_ plus the new name unless it already has
            ' that name.
            If Not String.IsNullOrEmpty(PrimaryKeyName) AndAlso _
               PrimaryKeyName <> "PK_" & NewTableName Then
                SQLCommandText = GetRenamePrimaryKeyCommandText("PK_" & NewTableName, PrimaryKeyName)
                SQLCommandTexts.Add(SQLCommandText)
            End If

        End If 'If table exists or not exists

        'Execute the collected commands
        ' Commands run one at a time in one transaction. A failure partway rolls back the
        ' earlier drops and the rename, so the foreign keys stay as they were.
        Command.ExecuteNonQueryCommand(SQLConnection, "Begin Transaction")
        Try
            For Each SQLCommandTextItem As String In SQLCommandTexts
                Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandTextItem)
            Next
            Command.ExecuteNonQueryCommand(SQLConnection, "Commit Transaction")
        Catch
            Command.ExecuteNonQueryCommand(SQLConnection, "If @@TranCount > 0 Rollback Transaction")
            Throw
        End Try

    End Sub

End Class
