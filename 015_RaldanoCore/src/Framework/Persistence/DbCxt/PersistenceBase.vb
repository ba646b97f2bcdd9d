' Gives a generic Entity Framework repository base that works in two ways. Public Insert, Update
' and Delete first run the subclass's validation hook, then set the entity's state in the shared
' DbContext, and save only when asked to. Commit saves everything still pending. The DB* methods
' skip change tracking and send SQL directly, building it from EF metadata: GetObjectSet supplies
' the table, key and column names. Each DB* method opens the context's connection only if it was
' closed, and closes it afterwards only in that case.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Namespace Framework.Persistence.DbCxt
Public MustInherit Class PersistenceBase(Of T)
    Implements IPersistence(Of T)



#Region "Properties"

    ''' <summary>
    ''' Every member dereferences this context, so it must be assigned before any call, and all
    ''' repositories sharing it share its pending changes.
    ''' </summary>
    Public WithEvents DataContext As DbContext
    ''' <summary>
    ''' GetAll returns this query as it is, while SearchBy filters it and runs it at once.
    ''' </summary>
    Protected MustOverride ReadOnly Property EntitySet As IQueryable(Of T)

#End Region

#Region "Interface Implementation"


    ''' <summary>
    ''' SaveChanges flushes every pending change tracked by the context, including changes queued
    ''' through other repositories that use the same context.
    ''' </summary>
    Public Sub Commit() Implements IPersistence(Of T).Commit
        SaveChanges()
    End Sub

    ''' <summary>
    ''' Validation runs before any state change, so a validator that throws leaves the context
    ''' untouched.
    ''' </summary>
    Public Sub Delete(ByRef Entity As T,
                      ByVal Commit As Boolean) Implements IPersistence(Of T).Delete
        ValidateDelete(Entity)
        DeleteObject(Entity, Commit)
    End Sub

    Public Function GetAll() As IQueryable(Of T) Implements IPersistence(Of T).GetAll
        Return EntitySet
    End Function

    Public Sub Insert(ByRef Entity As T,
                      ByVal Commit As Boolean) Implements IPersistence(Of T).Insert
        ValidateInsert(Entity)
        InsertObject(Entity, Commit)
    End Sub

    ''' <summary>
    ''' ToList runs the query on the database at once. Any further operators on the returned
    ''' IQueryable then run in memory, not on the database.
    ''' </summary>
    Public Function SearchBy(ByRef Predicate As Linq.Expressions.Expression(Of Func(Of T, Boolean))) As IQueryable(Of T) Implements IPersistence(Of T).SearchBy
        Return EntitySet.Where(Predicate).ToList().AsQueryable()
    End Function


    Public Sub Update(ByRef Entity As T,
                      ByVal Commit As Boolean) Implements IPersistence(Of T).Update
        ValidateUpdate(Entity)
        UpdateObject(Entity, Commit)
    End Sub

#End Region

#Region "Protected Methods"

    Protected MustOverride Sub ValidateInsert(ByRef Entity As T)
    Protected MustOverride Sub ValidateUpdate(ByRef Entity As T)
    Protected MustOverride Sub ValidateDelete(ByRef Entity As T)
    Protected MustOverride Function FindMatchedEntity(ByVal Entity As T) As T


    ''' <summary>
    ''' Marks the tracked match returned by FindMatchedEntity as deleted, not the instance passed
    ''' in. If there is no match, an ApplicationException is thrown before the context is touched.
    ''' </summary>
    Protected Sub DeleteObject(ByVal Entity As T,
                             ByVal Commit As Boolean)
        Dim ToBeDeleted As T = FindMatchedEntity(Entity)
        If ToBeDeleted Is Nothing Then
            Throw New ApplicationException("Entity doesn't exist in the repository")
        End If
        DataContext.Entry(ToBeDeleted)
        DataContext.Entry(ToBeDeleted).State = EntityState.Deleted
        If Commit Then
            DataContext.SaveChanges()
        End If
    End Sub

    ''' <summary>
    ''' Entry attaches a detached entity, and the Modified state makes a save write all of its
    ''' properties, not only the changed ones.
    ''' </summary>
    Protected Sub UpdateObject(ByVal entity As T,
                             ByVal commit As Boolean)
        Dim DBEntity As DbEntityEntry
        DBEntity = DataContext.Entry(entity)
        DataContext.Entry(entity).State = EntityState.Modified


        If commit Then
            SaveChanges()
        End If
    End Sub

    ''' <summary>
    ''' With commit False, the insert stays pending until Commit or another save on the same
    ''' context.
    ''' </summary>
    Protected Sub InsertObject(ByVal entity As T,
                             ByVal commit As Boolean)
        DataContext.Entry(entity).State = EntityState.Added

        If commit Then
            SaveChanges()
        End If
    End Sub

    Protected Sub SaveChanges()
        DataContext.SaveChanges()
    End Sub


#End Region 'Methods

#Region "SQLDB Direct Operation"
    ''' <summary>
    ''' Copies the items into a DataTable and writes them in one SqlBulkCopy batch. Columns are
    ''' mapped by property name to destination columns of the same name.
    ''' </summary>
    Public Sub DBBulkInsert(ByVal Items As List(Of T))

        Dim TableName As String = GetTableName()
        Dim ISAutoOpen As Boolean = False
        Using objbulk As New SqlBulkCopy(DataContext.Database.Connection)
            objbulk.BatchSize = Items.Count
            objbulk.DestinationTableName = TableName

            Dim dt As New DataTable()
            ' Keeps only properties whose type lives in the System namespace, such as Integer,
            ' String, DateTime or Nullable(Of Integer), which drops navigation and collection
            ' properties. This lazy query runs again on each Count or index access, so its order
            ' must stay the same between adding the columns and filling the rows.
            Dim props = TypeDescriptor.GetProperties(GetType(T)).Cast(Of PropertyDescriptor)().Where(Function(x) x.PropertyType.Namespace.Equals("System"))
            For Each prop As PropertyDescriptor In props
                objbulk.ColumnMappings.Add(prop.Name, prop.Name)
                ' A DataTable column cannot have a Nullable type, so Nullable(Of Integer) becomes
                ' an Integer column.
                dt.Columns.Add(prop.Name, IIf(Nullable.GetUnderlyingType(prop.PropertyType) Is Nothing, prop.PropertyType, Nullable.GetUnderlyingType(prop.PropertyType)))
            Next

            ' Holds one slot per mapped column and is reused for every item; Rows.Add copies the
            ' values into each new row.
            Dim paramValues() As Object = New Object(props.Count - 1) {}

            For Each Item As T In Items
                For p As Integer = 0 To paramValues.Length - 1
                    paramValues(p) = IIf(props(p) Is Nothing, props(p), props(p).GetValue(Item))
                Next
                dt.Rows.Add(paramValues)
            Next



            ' ISAutoOpen records that this method opened the connection, so a connection that was
            ' already open is left open for its owner.
            If DataContext.Database.Connection.State = ConnectionState.Closed Then
                DataContext.Database.Connection.Open()
                ISAutoOpen = True
            End If
            objbulk.WriteToServer(dt)


            If ISAutoOpen Then
                DataContext.Database.Connection.Close()
            End If

        End Using 'objbulk

    End Sub
    Public Sub DBDelete(ByVal Item As T)

        Dim TableName As String = GetTableName()
        Dim PrimaryKeys() As String = GetPrimaryKeyNames()
        Dim Params As New List(Of Object)
        Dim Counter As Integer = 0
        Dim ISAutoOpen As Boolean = False
        Using sqlCmd As New SqlCommand
            ' SqlCommand only builds the text here; ExecuteSqlCommand runs it on the context's
            ' database.
            sqlCmd.CommandText = "DELETE FROM " & TableName & " WHERE "
            For Each key As String In PrimaryKeys


                sqlCmd.CommandText &= key & " = @" & key & " "
                ' Adds AND between keys but not after the last one.
                If Counter < PrimaryKeys.Count - 1 Then
                    sqlCmd.CommandText &= "AND "
                End If

                Params.Add(New SqlParameter(key, Me.DataContext.Entry(Item).Member(key).CurrentValue))
                Counter += 1
            Next

            If DataContext.Database.Connection.State = ConnectionState.Closed Then
                DataContext.Database.Connection.Open()
                ISAutoOpen = True
            End If
            DataContext.Database.ExecuteSqlCommand(sqlCmd.CommandText, Params.ToArray)

        End Using 'sqlCmd

        If ISAutoOpen Then
            DataContext.Database.Connection.Close()
        End If
    End Sub

    Public Sub DBUpdate(ByVal Item As T)

        Dim TableName As String = GetTableName()
        Dim PrimaryKeys() As String = GetPrimaryKeyNames()
        Dim Columns() = GetTableColumnNames().Where(Function(x) Not (PrimaryKeys.Contains(x))).ToArray
        Dim Params As New List(Of Object)
        Dim Counter As Integer = 0
        Dim ISAutoOpen As Boolean = False
        Using sqlCmd As New SqlCommand

            sqlCmd.CommandText = "UPDATE " & TableName & " SET "
            For Each Column As String In Columns
                sqlCmd.CommandText &= Column & " = @" & Column
                If Counter < Columns.Count - 1 Then
                    sqlCmd.CommandText &= ", "
                End If


                ' A Nothing value becomes DBNull.Value, so the parameter is sent as SQL NULL.
                Params.Add(New SqlParameter(Column, IIf(Me.DataContext.Entry(Item).Member(Column).CurrentValue Is Nothing,
                                                        DBNull.Value, Me.DataContext.Entry(Item).Member(Column).CurrentValue)))
                Counter += 1
            Next

            ' Counter is reset so the AND separators for the WHERE clause are counted from the
            ' first key.
            Counter = 0
            sqlCmd.CommandText &= " WHERE "
            For Each PrimaryKey As String In PrimaryKeys
                sqlCmd.CommandText &= PrimaryKey & " = @" & PrimaryKey & " "
                If Counter < PrimaryKeys.Count - 1 Then
                    sqlCmd.CommandText &= "AND "
                End If
                Params.Add(New SqlParameter(PrimaryKey, Me.DataContext.Entry(Item).Member(PrimaryKey).CurrentValue))
                Counter += 1

            Next

            If DataContext.Database.Connection.State = ConnectionState.Closed Then
                DataContext.Database.Connection.Open()
                ISAutoOpen = True
            End If
            DataContext.Database.ExecuteSqlCommand(sqlCmd.CommandText, Params.ToArray)

        End Using 'sqlCmd

        If ISAutoOpen Then
            DataContext.Database.Connection.Close()
        End If

    End Sub
#End Region
#Region "DB"
    ''' <summary>
    ''' Reads the key member names from the entity set's element type in the EF model.
    ''' </summary>
    Public Function GetPrimaryKeyNames() As String()
        Dim objectSet = GetObjectSet()
        Dim keys As IEnumerable(Of System.Data.Entity.Core.Metadata.Edm.EdmMember) = objectSet.EntitySet.ElementType.KeyMembers
        Dim keyNames = (From k In keys
                        Select KeyName = k.Name.ToString).ToArray()
        Return keyNames
    End Function
    ''' <summary>
    ''' Walks up to the topmost base type below Object, then calls the parameterless
    ''' CreateObjectSet(Of TEntity) by reflection, since that type is known only at runtime. The
    ''' result is returned as Object, so callers reach EntitySet through late binding.
    ''' </summary>
    Protected Function GetObjectSet() As Object
        Dim entityType As Type = GetType(T)
        While entityType.BaseType IsNot GetType(Object)
            entityType = entityType.BaseType
        End While

        Dim objectContext = DirectCast(DataContext, IObjectContextAdapter).ObjectContext
        Dim generic = objectContext.[GetType]().GetMethod("CreateObjectSet", Type.EmptyTypes)
        Dim method = generic.MakeGenericMethod(New Type() {entityType})
        Dim objSet = method.Invoke(objectContext, Nothing)
        Return objSet
    End Function

    ''' <summary>
    ''' Lists the element type of the root type's entity set, so a derived T contributes only the
    ''' properties declared on that root type.
    ''' </summary>
    Public Function GetTableColumnNames() As String()
        Dim objectSet = GetObjectSet()
        Dim properties As IEnumerable(Of System.Data.Entity.Core.Metadata.Edm.EdmMember) = objectSet.EntitySet.ElementType.Properties
        Dim aI = (From k In properties
                  Select ColumnName = k.Name.ToString).ToArray
        Return aI
    End Function
    Protected Function GetPrimaryKeyMembers() As IEnumerable(Of System.Data.Entity.Core.Metadata.Edm.EdmMember)
        Dim objectSet = GetObjectSet()
        Dim keys = objectSet.EntitySet.ElementType.KeyMembers
        Return keys
    End Function

    ''' <summary>
    ''' Takes the EF entity set name as the SQL table name.
    ''' </summary>
    Public Function GetTableName() As String
        Dim objectSet = GetObjectSet()
        Dim name As String = objectSet.EntitySet.Name


        Return name
    End Function
#End Region

End Class
End Namespace
