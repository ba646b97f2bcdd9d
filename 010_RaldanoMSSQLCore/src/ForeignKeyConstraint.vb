Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' A foreign key constraint read from the server catalog, with the command texts that drop and
''' re-create it.
''' </summary>
Public Class ForeignKeyConstraint
    Public Property ForeignKeyName As String
    Public Property ForeignKeyTableName As String
    Public Property PrimaryTableName As String
    ''' <summary>The referencing column that FindColumnReferences matched.</summary>
    Public Property TargetColumnName As String
    ''' <summary>
    ''' GetForignKeysByTableName: the queried table's column of the constraint's last column pair
    ''' (the referenced column where the table is the primary one, else its referencing column);
    ''' TargetColumnName is then the other table's column of that pair.
    ''' </summary>
    Public Property SourceColumnName As String
    Public Property CascadeUpdate As Boolean
    Public Property CascadeDelete As Boolean
    Public Property ForeigKeyDetails As New List(Of ForeignKeyDetail)

    Private Const SelectForeignKeys As String = "" _
        & "Select fk.name As ForeignKeyName, ft.name As ForeignKeyTableName, pt.name As PrimaryTableName, " _
        & "fk.update_referential_action As UpdateAction, fk.delete_referential_action As DeleteAction, " _
        & "fc.name As ForeignKeyColumnName, pc.name As PrimaryColumnName " _
        & "From sys.foreign_keys fk " _
        & "Inner Join sys.tables ft On ft.object_id = fk.parent_object_id " _
        & "Inner Join sys.tables pt On pt.object_id = fk.referenced_object_id " _
        & "Inner Join sys.foreign_key_columns fkc On fkc.constraint_object_id = fk.object_id " _
        & "Inner Join sys.columns fc On fc.object_id = fkc.parent_object_id And fc.column_id = fkc.parent_column_id " _
        & "Inner Join sys.columns pc On pc.object_id = fkc.referenced_object_id And pc.column_id = fkc.referenced_column_id "

    ''' <summary>
    ''' Adds to ForeignKeyConstraints every foreign key of another table that references ColumnName
    ''' of TableName; TargetColumnName is the referencing column.
    ''' </summary>
    Public Shared Sub FindColumnReferences(ByVal SQLConnection As SqlConnection, ByVal ForeignKeyConstraints As List(Of ForeignKeyConstraint), ByVal TableName As String, ByVal ColumnName As String)
        Dim Found As List(Of ForeignKeyConstraint) = ReadForeignKeys(SQLConnection, "Where pt.name = @TableName", TableName)
        For Each FK As ForeignKeyConstraint In Found
            Dim Detail As ForeignKeyDetail = FK.ForeigKeyDetails.Find(Function(d) d.PrimaryColumnName = ColumnName)
            If Detail IsNot Nothing Then
                FK.TargetColumnName = Detail.ForeignKeyColumnName
                ForeignKeyConstraints.Add(FK)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The foreign keys that TableName holds and, with IncludeReferencingTables, those of the tables
    ''' that reference it.
    ''' </summary>
    Public Shared Function GetForignKeysByTableName(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal IncludeReferencingTables As Boolean) As List(Of ForeignKeyConstraint)
        Dim Filter As String = "Where ft.name = @TableName"
        If IncludeReferencingTables Then Filter &= " Or pt.name = @TableName"
        Dim Result As List(Of ForeignKeyConstraint) = ReadForeignKeys(SQLConnection, Filter, TableName)
        For Each FK As ForeignKeyConstraint In Result
            Dim LastDetail As ForeignKeyDetail = FK.ForeigKeyDetails(FK.ForeigKeyDetails.Count - 1)
            If FK.PrimaryTableName = TableName Then
                FK.SourceColumnName = LastDetail.PrimaryColumnName
                FK.TargetColumnName = LastDetail.ForeignKeyColumnName
            Else
                FK.SourceColumnName = LastDetail.ForeignKeyColumnName
                FK.TargetColumnName = LastDetail.PrimaryColumnName
            End If
        Next
        Return Result
    End Function

    Private Shared Function ReadForeignKeys(ByVal SQLConnection As SqlConnection, ByVal Filter As String, ByVal TableName As String) As List(Of ForeignKeyConstraint)
        Dim SQLCommand As New SqlCommand(SelectForeignKeys & Filter & " Order By fk.name, fkc.constraint_column_id", SQLConnection)
        SQLCommand.Parameters.AddWithValue("@TableName", TableName)
        Dim DT As New DataTable
        Dim DA As New SqlDataAdapter(SQLCommand)
        DA.Fill(DT)
        Dim Result As New List(Of ForeignKeyConstraint)
        For Each Row As DataRow In DT.Rows
            Dim FK As ForeignKeyConstraint = Result.Find(Function(f) f.ForeignKeyName = CStr(Row("ForeignKeyName")))
            If FK Is Nothing Then
                ' referential action 1 is CASCADE.
                FK = New ForeignKeyConstraint With {.ForeignKeyName = CStr(Row("ForeignKeyName")),
                                                    .ForeignKeyTableName = CStr(Row("ForeignKeyTableName")),
                                                    .PrimaryTableName = CStr(Row("PrimaryTableName")),
                                                    .CascadeUpdate = CInt(Row("UpdateAction")) = 1,
                                                    .CascadeDelete = CInt(Row("DeleteAction")) = 1}
                Result.Add(FK)
            End If
            FK.ForeigKeyDetails.Add(New ForeignKeyDetail With {.ForeignKeyColumnName = CStr(Row("ForeignKeyColumnName")),
                                                               .PrimaryColumnName = CStr(Row("PrimaryColumnName"))})
        Next
        Return Result
    End Function

    Public Shared Function GetDropForeignKeyConstraintCommandText(ByVal ForeignKeyTableName As String, ByVal ForeignKeyName As String) As String
        Return "Alter Table " & ForeignKeyTableName & " Drop Constraint " & ForeignKeyName
    End Function

    ''' <summary>
    ''' ForeignKeyColumns and PrimaryColumns are comma-separated lists in matching order.
    ''' </summary>
    Public Shared Function GetAddForeignKeyConstraintCommandText(ByVal ForeignKeyTableName As String, ByVal PrimaryTableName As String, ByVal ForeignKeyName As String, ByVal ForeignKeyColumns As String, ByVal PrimaryColumns As String, ByVal WithCheck As Boolean, ByVal CascadeUpdate As Boolean, ByVal CascadeDelete As Boolean) As String
        Dim CommandText As String = "Alter Table " & ForeignKeyTableName & If(WithCheck, " With Check", " With NoCheck") _
                                    & " Add Constraint " & ForeignKeyName & " Foreign Key (" & ForeignKeyColumns & ")" _
                                    & " References " & PrimaryTableName & " (" & PrimaryColumns & ")"
        If CascadeUpdate Then CommandText &= " On Update Cascade"
        If CascadeDelete Then CommandText &= " On Delete Cascade"
        Return CommandText
    End Function
End Class

''' <summary>
''' One column pair of a constraint. Side 1 is the referencing (foreign key) table, side 2 the
''' referenced (primary) table: ColumnNName names side N's column, and ForeignColumnNName gives the
''' same side-N column to a lookup that matched the other side's column.
''' </summary>
Public Class ForeignKeyDetail
    Public Property ForeignKeyColumnName As String
    Public Property PrimaryColumnName As String

    Public ReadOnly Property Column1Name As String
        Get
            Return ForeignKeyColumnName
        End Get
    End Property

    Public ReadOnly Property Column2Name As String
        Get
            Return PrimaryColumnName
        End Get
    End Property

    Public ReadOnly Property ForeignColumn1Name As String
        Get
            Return ForeignKeyColumnName
        End Get
    End Property

    Public ReadOnly Property ForeignColumn2Name As String
        Get
            Return PrimaryColumnName
        End Get
    End Property
End Class
