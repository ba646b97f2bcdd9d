' Reads column metadata from the SysColumns and SysObjects catalog views and changes SQL Server
' columns by building T-SQL text and running it through Command. AddColumn returns without action
' when the column is already present, and DropColumn, AlterColumn and RenameColumn return without
' action when it is missing, each checked with ColumnExists. The two key-rewriting routines queue
' every statement in a list and read all the metadata they need before anything runs. They then
' run the list in order: referencing foreign keys and primary keys are dropped before columns
' change and are recreated afterwards. Table, ForeignKeyConstraint and DefaultConstraint supply
' constraint names and statement text.
Imports System.Data
Imports System.Data.SqlClient

Public Class Column
    ''' <summary>
    ''' Matches by object name only, joining each column row to its owning object through the id
    ''' column, so a view or other object with the table's name also counts. Apostrophes are doubled
    ''' to keep names inside the quoted literals. Returns True when the query yields a row, since
    ''' ExecuteScalar gives Nothing when no row matches.
    ''' </summary>
    Public Shared Function ColumnExists(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String) As Boolean
        Dim CommandText As String = ""
        CommandText = "Select top 1 c.Name"
        CommandText &= " From SysColumns c"
        CommandText &= " Inner Join SysObjects o On c.id=o.id"
        CommandText &= " Where o.name='" & Replace(TableName, "'", "''") & "' and c.name='" & Replace(ColumnName, "'", "''") & "'"
        If Command.ExecuteScalarCommand(SQLConnection, CommandText) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns the Prec value of the first matching column row; when no column matches,
    ''' ExecuteScalar yields Nothing and CInt turns it into 0.
    ''' </summary>
    Public Shared Function GetColumnLength(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String) As Integer
        Dim CommandText As String = ""
        CommandText = "Select top 1 c.Prec"
        CommandText &= " From SysColumns c"
        CommandText &= " Inner Join SysObjects o On c.id=o.id"
        CommandText &= " Where o.name='" & Replace(TableName, "'", "''") & "' and c.name='" & Replace(ColumnName, "'", "''") & "'"
        Return CInt(Command.ExecuteScalarCommand(SQLConnection, CommandText))
    End Function
    ''' <summary>
    ''' The isnullable flag is 1 or 0 and CBool maps it to True or False. A missing column gives
    ''' Nothing, which CBool turns into False, so callers see an unknown column as not nullable.
    ''' </summary>
    Public Shared Function IsNullableColumn(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String) As Boolean
        Dim CommandText As String = ""
        CommandText = "Select top 1 c.isnullable"
        CommandText &= " From SysColumns c"
        CommandText &= " Inner Join SysObjects o On c.id=o.id"
        CommandText &= " Where o.name='" & Replace(TableName, "'", "''") & "' and c.name='" & Replace(ColumnName, "'", "''") & "'"
        Return CBool(Command.ExecuteScalarCommand(SQLConnection, CommandText))
    End Function
    ''' <summary>
    ''' When the column is already there, its type, nullability and default are left exactly as they
    ''' are.
    ''' </summary>
    Public Shared Sub AddColumn(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal Nullable As Boolean, ByVal HasDefault As Boolean, ByVal DefaultValue As String)
        If ColumnExists(SQLConnection, TableName, ColumnName) Then
            Exit Sub
        End If
        Dim CommandText As String = ""
        CommandText = GetAddColumnCommandText(TableName, ColumnName, ColumnType, Nullable, HasDefault, DefaultValue)
        Command.ExecuteNonQueryCommand(SQLConnection, CommandText)
    End Sub
    Public Shared Sub DropColumn(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String)
        If Not ColumnExists(SQLConnection, TableName, ColumnName) Then
            Exit Sub
        End If
        Dim CommandText As String = ""
        CommandText = GetDropColumnCommandText(TableName, ColumnName)
        Command.ExecuteNonQueryCommand(SQLConnection, CommandText)
    End Sub
    ''' <summary>
    ''' The current default constraint is dropped first so that a bound default cannot block the
    ''' ALTER COLUMN. A default is re-added only when HasDefault is True, so passing False leaves
    ''' the column with no default at all.
    ''' </summary>
    Public Shared Sub AlterColumn(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal Nullable As Boolean, ByVal HasDefault As Boolean, ByVal DefaultValue As String)
        If Not ColumnExists(SQLConnection, TableName, ColumnName) Then
            Exit Sub
        End If
        Dim CommandText As String = ""
        DefaultConstraint.DropDefaultConstraint(SQLConnection, TableName, ColumnName)
        CommandText = GetAlterColumnCommandText(TableName, ColumnName, ColumnType, Nullable)
        Command.ExecuteNonQueryCommand(SQLConnection, CommandText)
        If HasDefault Then
            If DefaultConstraint.GetDefaultConstraintName(SQLConnection, TableName, ColumnName) Is Nothing Then
                DefaultConstraint.AddDefaultConstraint(SQLConnection, TableName, ColumnName, DefaultValue)
            Else
                DefaultConstraint.DropDefaultConstraint(SQLConnection, TableName, ColumnName)
                DefaultConstraint.AddDefaultConstraint(SQLConnection, TableName, ColumnName, DefaultValue)
            End If
        Else
            DefaultConstraint.DropDefaultConstraint(SQLConnection, TableName, ColumnName)
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when the old name is not found in the table.
    ''' </summary>
    Public Shared Sub RenameColumn(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal OldColumnName As String, ByVal NewColumnName As String)
        If Not ColumnExists(SQLConnection, TableName, OldColumnName) Then
            Exit Sub
        End If
        Dim CommandText As String = ""
        CommandText = GetRenameColumnCommandText(TableName, OldColumnName, NewColumnName)
        Command.ExecuteNonQueryCommand(SQLConnection, CommandText)
    End Sub

    ''' <summary>
    ''' Replaces the key column CodeColumnName with a new identity int column IDColumnName, and
    ''' moves every foreign key that references the code column onto new int columns in the
    ''' referencing tables. EntityName and the literal "Code" drive how child column names are
    ''' derived. Every metadata query runs while the list is being built, before any statement
    ''' executes, so all lookups see the original schema.
    ''' </summary>
    Public Shared Sub ChangeCodeColumnToIDColumn(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal EntityName As String, ByVal CodeColumnName As String, ByVal IDColumnName As String)
        Dim ForeignKeyConstraints As List(Of ForeignKeyConstraint)
        ' The parent key columns other than the code column correlate the child update below. For
        ' example, a parent key (CompanyID, ItemCode) leaves CompanyID, so each child must have a
        ' CompanyID column too.
        Dim PrimaryKeyColumns As List(Of String) = Table.GetPrimaryKeyConstraintColumns(SQLConnection, TableName)
        PrimaryKeyColumns.Remove(CodeColumnName)

        'Add Temporary ID Column
        Dim CommandText As String = ""
        ' Adding an identity column numbers the existing rows automatically, which gives every
        ' parent row an ID before the children are updated.
        CommandText = GetAddColumnCommandText(TableName, IDColumnName, "int Identity(1,1)", False, False, "")
        Dim CommandTexts As New List(Of String)
        CommandTexts.Add(CommandText)

        'Drop All Foreign Keys Constraint
        ForeignKeyConstraints = New List(Of ForeignKeyConstraint)
        ' Fills the list with each foreign key whose columns point at the code column; the same
        ' list drives the drops, the child rewrites and the recreation below.
        ForeignKeyConstraint.FindColumnReferences(SQLConnection, ForeignKeyConstraints, TableName, CodeColumnName)
        For i As Integer = 0 To ForeignKeyConstraints.Count - 1
            CommandText = ForeignKeyConstraint.GetDropForeignKeyConstraintCommandText(ForeignKeyConstraints(i).ForeignKeyTableName, ForeignKeyConstraints(i).ForeignKeyName)
            CommandTexts.Add(CommandText)
        Next

        'Drop Primary Key Constraint
        CommandText = Table.GetDropPrimaryKeyConstraintCommandText(SQLConnection, TableName)
        CommandTexts.Add(CommandText)

        'Update Referenced Tables ID Columns
        Dim ChildPKColumns As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 0 To ForeignKeyConstraints.Count - 1
            Dim ReferencedTableName As String = ForeignKeyConstraints(i).ForeignKeyTableName
            Dim ReferencedTablePKColumns As New List(Of String)
            Dim NewReferencedTablePKColumns As New List(Of String)
            Dim ReferencedTablePKName As String = ""
            Dim NewReferencedTablePKColumnsSQLString As String = ""
            Dim NewForeigKeyColumnName As String = ""
            Dim ReferencedTableCodeColumnName As String = ""
            'Get Referenced Table PK Columns Names
            If Not ChildPKColumns.ContainsKey(ReferencedTableName) Then
                ChildPKColumns(ReferencedTableName) = Table.GetPrimaryKeyConstraintColumns(SQLConnection, ReferencedTableName)
            End If
            ReferencedTablePKColumns = ChildPKColumns(ReferencedTableName)
            ReferencedTableCodeColumnName = ForeignKeyConstraints(i).TargetColumnName
            'Change Only Child Table Code Column Name Ending To ID E.g From "ItemCode" To "ItemID"
            If Not ReferencedTableCodeColumnName.Contains(CodeColumnName) Then
                ' Example with CodeColumnName "ItemCode", EntityName "Item" and IDColumnName
                ' "ItemID": a child column "ParentItemCode" contains the code name and becomes
                ' "ParentItemID". A child column "SourceCode" loses "Code" and "Item" and becomes
                ' "SourceItemID".
                NewForeigKeyColumnName = ReferencedTableCodeColumnName.Replace("Code", "").Replace(EntityName, "") & IDColumnName
            Else
                NewForeigKeyColumnName = ReferencedTableCodeColumnName.Replace(CodeColumnName, IDColumnName)
            End If
            'Add New ID Column in Child Tables
            CommandText = GetAddColumnCommandText(ReferencedTableName, NewForeigKeyColumnName, "int", True, False, "")
            CommandTexts.Add(CommandText)
            'Fill New Column With Data From Parent Table ID Column E.g. Update [Table] Set NewColumn = (Select IDColumnName From Table Where CodeColumnName = [Table].OldCodeColumnName) From [Table]
            CommandText = "Update " & ReferencedTableName & " set " & NewForeigKeyColumnName & " = (Select " & IDColumnName & " From " & TableName & " where " & CodeColumnName & "=" & ReferencedTableName & "." & ReferencedTableCodeColumnName
            For k As Integer = 0 To PrimaryKeyColumns.Count - 1
                CommandText &= " and " & PrimaryKeyColumns(k) & " = " & ReferencedTableName & "." & PrimaryKeyColumns(k)
            Next
            CommandText &= ")"
            CommandTexts.Add(CommandText)
            'Give New Column The Nullability Of The Old Column
            CommandText = Column.GetAlterColumnCommandText(ReferencedTableName, NewForeigKeyColumnName, "int", Column.IsNullableColumn(SQLConnection, ReferencedTableName, ReferencedTableCodeColumnName))
            CommandTexts.Add(CommandText)
            'If New Column Is Part Of Primary Key Then Make New Column A PK Column
            If ReferencedTablePKColumns.Contains(ReferencedTableCodeColumnName) Then
                CommandText = Table.GetDropPrimaryKeyConstraintCommandText(SQLConnection, ReferencedTableName)
                CommandTexts.Add(CommandText)
                ' The name is read before any queued statement runs, so it is still the name of
                ' the key being dropped.
                ReferencedTablePKName = Table.GetPrimaryKeyConstraintName(SQLConnection, ReferencedTableName)
                For j As Integer = 0 To ReferencedTablePKColumns.Count - 1
                    NewReferencedTablePKColumnsSQLString &= ReferencedTablePKColumns(j) & ","
                Next
                If NewReferencedTablePKColumnsSQLString.Length > 0 Then
                    NewReferencedTablePKColumnsSQLString = NewReferencedTablePKColumnsSQLString.Substring(0, NewReferencedTablePKColumnsSQLString.Length - 1)
                End If
                NewReferencedTablePKColumnsSQLString = NewReferencedTablePKColumnsSQLString.Replace(ReferencedTableCodeColumnName, NewForeigKeyColumnName)
                ReferencedTablePKColumns(ReferencedTablePKColumns.IndexOf(ReferencedTableCodeColumnName)) = NewForeigKeyColumnName
                CommandText = Table.GetAddPrimaryKeyConstraintCommandText(ReferencedTableName, ReferencedTablePKName, NewReferencedTablePKColumnsSQLString)
                CommandTexts.Add(CommandText)
            End If
            'Drop Old Column From Children Tables
            CommandText = Column.GetDropColumnCommandText(ReferencedTableName, ReferencedTableCodeColumnName)
            ' The old child column is dropped only after its key and foreign key no longer use it.
            CommandTexts.Add(CommandText)
        Next

        'Get PK Columns Names Separated By , eg "Code1,Code2"
        Dim PKColumns As List(Of String) = Table.GetPrimaryKeyConstraintColumns(SQLConnection, TableName)
        Dim PKSQLString As String = ""
        For i As Integer = 0 To PKColumns.Count - 1
            PKSQLString &= PKColumns(i) & ","
        Next
        ' With no key columns this Substring call throws, and since nothing has executed yet the
        ' database is left unchanged.
        PKSQLString = PKSQLString.Substring(0, PKSQLString.Length - 1)
        'Replace Entity Code Column
        PKSQLString = PKSQLString.Replace(CodeColumnName, IDColumnName)
        CommandText = Table.GetAddPrimaryKeyConstraintCommandText(TableName, "PK_" & TableName, PKSQLString)
        CommandTexts.Add(CommandText)

        'Create Foreign Keys Constraints
        For i As Integer = 0 To ForeignKeyConstraints.Count - 1
            Dim FKSQLString As String = ""
            Dim TargetPKSQLString As String = ""
            Dim FKColumnName As String = ""
            Dim NewFKColumnName As String = ""
            Dim TargetPKColumnName As String = ""
            Dim NewTargetPKColumnName As String = ""
            ' A column pair is renamed only when either side contains EntityName, using the same
            ' derivation as the child columns. For example, the pair (SourceCode, ItemCode)
            ' becomes (SourceItemID, ItemID), while (CompanyID, CompanyID) is kept.
            For j As Integer = 0 To ForeignKeyConstraints(i).ForeigKeyDetails.Count - 1
                FKColumnName = ForeignKeyConstraints(i).ForeigKeyDetails(j).ForeignKeyColumnName
                TargetPKColumnName = ForeignKeyConstraints(i).ForeigKeyDetails(j).PrimaryColumnName
                If ForeignKeyConstraints(i).ForeigKeyDetails(j).ForeignKeyColumnName.Contains(EntityName) Or ForeignKeyConstraints(i).ForeigKeyDetails(j).PrimaryColumnName.Contains(EntityName) Then
                    If Not FKColumnName.Contains(CodeColumnName) And TargetPKColumnName.Contains(EntityName) Then
                        NewFKColumnName = FKColumnName.Replace("Code", "").Replace(EntityName, "") & IDColumnName
                    Else
                        NewFKColumnName = FKColumnName.Replace(CodeColumnName, IDColumnName)
                    End If
                    If Not TargetPKColumnName.Contains(CodeColumnName) Then
                        NewTargetPKColumnName = TargetPKColumnName.Replace("Code", "").Replace(EntityName, "") & IDColumnName
                    Else
                        NewTargetPKColumnName = TargetPKColumnName.Replace(CodeColumnName, IDColumnName)
                    End If
                Else
                    NewFKColumnName = FKColumnName
                    NewTargetPKColumnName = TargetPKColumnName
                End If
                FKSQLString &= NewFKColumnName & ","
                TargetPKSQLString &= NewTargetPKColumnName & ","
            Next
            FKSQLString = FKSQLString.Substring(0, FKSQLString.Length - 1)
            TargetPKSQLString = TargetPKSQLString.Substring(0, TargetPKSQLString.Length - 1)
            'Add Foreign Key Constraint
            CommandText = ForeignKeyConstraint.GetAddForeignKeyConstraintCommandText(ForeignKeyConstraints(i).ForeignKeyTableName, ForeignKeyConstraints(i).PrimaryTableName, ForeignKeyConstraints(i).ForeignKeyName, FKSQLString, TargetPKSQLString, True, ForeignKeyConstraints(i).CascadeUpdate, ForeignKeyConstraints(i).CascadeDelete)
            CommandTexts.Add(CommandText)
        Next

        'Drop Code Column
        CommandText = Column.GetDropColumnCommandText(TableName, CodeColumnName)
        ' The parent code column goes last, once no key or foreign key refers to it.
        CommandTexts.Add(CommandText)

        ' Statements run one at a time in queue order; if one throws, the loop stops and the
        ' statements after it never run.
        For Each Item As String In CommandTexts
            Command.ExecuteNonQueryCommand(SQLConnection, Item)
        Next
    End Sub
    ''' <summary>
    ''' Changes the type of a key column and of every column that references it through a foreign
    ''' key. Each column keeps its nullability, and each key keeps its name, column list and cascade
    ''' settings. As in the code-to-ID change, all statements are queued and all metadata is read
    ''' before anything runs.
    ''' </summary>
    Public Shared Sub ChangePrimaryColumnType(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ColumnName As String, ByVal NewType As String)
        'Drop All Foreign Keys
        Dim CommandText As String = ""
        Dim CommandTexts As New List(Of String)
        Dim ForeignKeyConstraints As New List(Of ForeignKeyConstraint)
        ForeignKeyConstraint.FindColumnReferences(SQLConnection, ForeignKeyConstraints, TableName, ColumnName)
        For i As Integer = 0 To ForeignKeyConstraints.Count - 1
            CommandText = ForeignKeyConstraint.GetDropForeignKeyConstraintCommandText(ForeignKeyConstraints(i).ForeignKeyTableName, ForeignKeyConstraints(i).ForeignKeyName)
            CommandTexts.Add(CommandText)
        Next
        Dim PKColumns As New List(Of String)
        Dim PKName As String = ""
        Dim ColumnsNames As String = ""
        'Drop PK Constraint Table
        PKColumns = Table.GetPrimaryKeyConstraintColumns(SQLConnection, TableName)
        CommandText = Table.GetDropPrimaryKeyConstraintCommandText(SQLConnection, TableName)
        CommandTexts.Add(CommandText)
        'Alter Column
        CommandText = Column.GetAlterColumnCommandText(TableName, ColumnName, NewType, Column.IsNullableColumn(SQLConnection, TableName, ColumnName))
        CommandTexts.Add(CommandText)
        'Create PK Constraints
        PKName = Table.GetPrimaryKeyConstraintName(SQLConnection, TableName)
        For i As Integer = 0 To PKColumns.Count - 1
            ColumnsNames &= PKColumns(i) & ","
        Next
        If ColumnsNames.Length > 0 Then
            ColumnsNames = ColumnsNames.Substring(0, ColumnsNames.Length - 1)
        End If
        CommandText = Table.GetAddPrimaryKeyConstraintCommandText(TableName, PKName, ColumnsNames)
        CommandTexts.Add(CommandText)
        For i As Integer = 0 To ForeignKeyConstraints.Count - 1
            Dim ResultsPKColumn As New List(Of String)
            Dim NewPKName As String = ""
            Dim NewPKColumnsNames As String = ""
            Dim ReferencedTableName As String = ForeignKeyConstraints(i).ForeignKeyTableName
            'Recreate PK On Child Tables When It Holds The Column
            ResultsPKColumn = New List(Of String)
            PKColumns.Clear()
            NewPKName = ""
            NewPKColumnsNames = ""
            ResultsPKColumn = Table.GetPrimaryKeyConstraintColumns(SQLConnection, ReferencedTableName)
            ' A child column in its table's primary key needs that key dropped before the alter
            ' and rebuilt after it; otherwise only the alter is queued.
            If ResultsPKColumn.Contains(ForeignKeyConstraints(i).TargetColumnName) Then
                CommandText = Table.GetDropPrimaryKeyConstraintCommandText(SQLConnection, ReferencedTableName)
                CommandTexts.Add(CommandText)
                CommandText = Column.GetAlterColumnCommandText(ReferencedTableName, ForeignKeyConstraints(i).TargetColumnName, NewType, Column.IsNullableColumn(SQLConnection, ReferencedTableName, ForeignKeyConstraints(i).TargetColumnName))
                CommandTexts.Add(CommandText)
                NewPKName = Table.GetPrimaryKeyConstraintName(SQLConnection, ReferencedTableName)
                For j As Integer = 0 To ResultsPKColumn.Count - 1
                    NewPKColumnsNames &= ResultsPKColumn(j) & ","
                Next
                If NewPKColumnsNames.Length > 0 Then
                    NewPKColumnsNames = NewPKColumnsNames.Substring(0, NewPKColumnsNames.Length - 1)
                End If
                CommandText = Table.GetAddPrimaryKeyConstraintCommandText(ReferencedTableName, NewPKName, NewPKColumnsNames)
                CommandTexts.Add(CommandText)
            Else
                CommandText = Column.GetAlterColumnCommandText(ReferencedTableName, ForeignKeyConstraints(i).TargetColumnName, NewType, Column.IsNullableColumn(SQLConnection, ReferencedTableName, ForeignKeyConstraints(i).TargetColumnName))
                CommandTexts.Add(CommandText)
            End If
        Next
        'Add FK Constraints (With appropriate Cascade to Child Tables)
        For i As Integer = 0 To ForeignKeyConstraints.Count - 1
            Dim FKColumns As String = ""
            Dim PKColumnsName As String = ""
            For j As Integer = 0 To ForeignKeyConstraints(i).ForeigKeyDetails.Count - 1
                FKColumns &= ForeignKeyConstraints(i).ForeigKeyDetails(j).ForeignKeyColumnName & ","
                PKColumnsName &= ForeignKeyConstraints(i).ForeigKeyDetails(j).PrimaryColumnName & ","
            Next
            ' An empty detail list for a foreign key would make this Substring call throw before
            ' any statement runs.
            FKColumns = FKColumns.Substring(0, FKColumns.Length - 1)
            PKColumnsName = PKColumnsName.Substring(0, PKColumnsName.Length - 1)
            'Create Foreign Keys Constraints
            CommandText = ForeignKeyConstraint.GetAddForeignKeyConstraintCommandText(ForeignKeyConstraints(i).ForeignKeyTableName, ForeignKeyConstraints(i).PrimaryTableName, ForeignKeyConstraints(i).ForeignKeyName, FKColumns, PKColumnsName, True, ForeignKeyConstraints(i).CascadeUpdate, ForeignKeyConstraints(i).CascadeDelete)
            CommandTexts.Add(CommandText)
        Next
        ' Runs the queue in order; a failure stops the remaining statements.
        For Each Item As String In CommandTexts
            Command.ExecuteNonQueryCommand(SQLConnection, Item)
        Next
    End Sub

    ''' <summary>
    ''' Names and type are inserted as given, without brackets, and DefaultValue is copied in
    ''' verbatim, so it must already be a T-SQL expression such as 0 or 'N/A'. For example,
    ''' ("Item","Price","money",False,True,"0") gives "Alter table Item Add Price money not null
    ''' default 0".
    ''' </summary>
    Private Shared Function GetAddColumnCommandText(ByVal TableName As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal Nullable As Boolean, ByVal HasDefault As Boolean, ByVal DefaultValue As String) As String
        Dim CommandText As String = ""
        CommandText = "Alter table " & TableName & " Add " & ColumnName & " " & ColumnType & _
                        IIf(Not Nullable, " not null", "") & _
                        IIf(HasDefault, " default " & DefaultValue, "")
        Return CommandText
    End Function
    Private Shared Function GetDropColumnCommandText(ByVal TableName As String, ByVal ColumnName As String) As String
        Dim CommandText As String = ""
        CommandText = "Alter Table " & TableName & " drop column " & ColumnName
        Return CommandText
    End Function
    ''' <summary>
    ''' With Nullable True no clause is written, so the server's default nullability for ALTER
    ''' COLUMN applies. Defaults are handled separately through DefaultConstraint.
    ''' </summary>
    Private Shared Function GetAlterColumnCommandText(ByVal TableName As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal Nullable As Boolean) As String
        Dim CommandText As String = ""
        CommandText = "Alter table " & TableName & " alter column " & ColumnName & " " & ColumnType & _
                        IIf(Not Nullable, " not null", "")
        Return CommandText
    End Function
    Private Shared Function GetRenameColumnCommandText(ByVal TableName As String, ByVal OldColumnName As String, ByVal NewColumnName As String) As String
        Dim CommandText As String = ""
        ' Produces, for example, "exec sp_rename 'Item.Code','ItemCode', 'Column'", doubling
        ' apostrophes because each name sits inside a string literal.
        CommandText = "exec sp_rename '" & Replace(TableName, "'", "''") & "." & Replace(OldColumnName, "'", "''") & "','" & Replace(NewColumnName, "'", "''") & "', 'Column'"
        Return CommandText
    End Function
End Class
