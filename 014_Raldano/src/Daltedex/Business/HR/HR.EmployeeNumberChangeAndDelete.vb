' Changes an employee's number in Employees and in the tables reached from it through foreign
' keys, and separately collects delete statements for rows that reference an employee.
' ChangeEmployeeNumber validates the change, then GetTableCommands walks the foreign keys
' recursively from Employees and builds SQL with GetInsertEmployeeRecords and
' GetUpdateEmployeeRecords. A table that other tables reference gets a copy of its rows under the
' new key plus a deferred delete of the old rows. A table with no such references gets a plain
' update. All statements run in one new transaction, with copies and updates first and deletes
' last, so the referenced rows exist at each step.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.HR
Imports System.Linq.Expressions
Imports System.Security.Cryptography
Imports Raldano.Core
Imports Raldano.MSSQL.Core
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Transactions
Imports System.Data.SqlClient
Imports Raldano.Daltedex.Interfaces.ST
Imports System.Data.Objects.SqlClient
Imports System.Data.Entity.SqlServer
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.HR

    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR
        ''' <summary>
        ''' Every statement is built before the transaction starts, so the schema reads happen
        ''' outside it. Only the statement execution and the login-name update run inside the
        ''' transaction.
        ''' </summary>
        Public Sub ChangeEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String) Implements IHR.ChangeEmployeeNumber
            ValidateChangeEmployeeNumber(ClusterCode, PropertyCode, OriginalEmployeeNumber, NewEmployeeNumber)
            Dim _ST As IST = GetST()
            Dim _DBSchema As DBSchema = _ST.GetDataBaseSchema(ClusterCode)
            Using _sqlConnection As SqlConnection = Connection.GetOpenConnection(_DBSchema.ServerName, _DBSchema.DBName, _DBSchema.DBLoginName, _DBSchema.DBLoginPassword)
            Dim _tabelCommandList As New List(Of String)
            Dim _DeletedTabelCommandList As New List(Of String)
            ' GetTableCommands returns the insert and update statements in parent-before-child
            ' order. It also appends the delete statements to _DeletedTabelCommandList, which the
            ' caller runs later.
            _tabelCommandList = GetTableCommands(_sqlConnection, "Employees", ClusterCode, "PropertyCode", "EmployeeNumber", PropertyCode, OriginalEmployeeNumber, PropertyCode, NewEmployeeNumber, _DeletedTabelCommandList)
            Dim _TransactionOptions As New TransactionOptions
            _TransactionOptions.Timeout = TimeSpan.FromSeconds(800)
            _TransactionOptions.IsolationLevel = Transactions.IsolationLevel.ReadCommitted
            ' RequiresNew keeps this work out of any ambient transaction. The 800-second timeout
            ' gives the whole cascade of statements time to finish.
            Using _TransactionScope As New TransactionScope(TransactionScopeOption.RequiresNew, _TransactionOptions)
                ' The connection was opened before the scope existed, so it is not enlisted
                ' automatically. Without this call the statements would run outside the
                ' transaction and could not be rolled back.
                _sqlConnection.EnlistTransaction(Transaction.Current)
                For Each TableCommand As String In _tabelCommandList
                    ' If any statement throws, the scope is disposed without Complete and every
                    ' change made so far is rolled back.
                    Command.ExecuteNonQueryCommand(_sqlConnection, TableCommand)
                Next
                ' Each table's delete is queued before its child tables are visited. Running the
                ' list backwards therefore removes the old child rows before the old parent rows
                ' they still reference.
                For _DeletedIndex As Integer = _DeletedTabelCommandList.Count - 1 To 0 Step -1
                    Command.ExecuteNonQueryCommand(_sqlConnection, _DeletedTabelCommandList(_DeletedIndex))
                Next
                Dim _Command As String
                ' The login name is rebuilt from the row's own ClusterCode plus the given property
                ' code and new number. For example, cluster C1, property P2 and number 000123 give
                ' Daltedex_C1_P2_000123.
                _Command = "Update Employees set SQLLoginName = 'Daltedex' + '_' + ClusterCode + '_' + " & QTS(PropertyCode) & " + '_' + " & QTS(NewEmployeeNumber)
                _Command = _Command & " Where ClusterCode = " & QTS(ClusterCode) & " and PropertyCode= " & QTS(PropertyCode) & " and EmployeeNumber = " & QTS(NewEmployeeNumber)
                ' Only an employee that also has a matching EmployeeProperties row gets a new
                ' login name.
                _Command = _Command & " and exists (select * from EmployeeProperties where ClusterCode= Employees.ClusterCode and EmployeePropertyCode= Employees.PropertyCode and EmployeeNumber= Employees.EmployeeNumber)"
                Command.ExecuteNonQueryCommand(_sqlConnection, _Command)
                ' Complete is called only after every statement has succeeded. Without it,
                ' disposing the scope rolls everything back.
                _TransactionScope.Complete()
            End Using
            _sqlConnection.Close()
            End Using

        End Sub

        ''' <summary>
        ''' Recursive step over one table. It returns an empty list, and queues no delete, when no
        ''' foreign key on the employee-number column points at the table. Otherwise it copies the
        ''' table's rows under the new key, queues a delete of the old rows, and then handles each
        ''' referencing table. A referencing table that is keyed on the reference is handled by
        ''' recursion. A referencing table that is not keyed on it gets an update.
        ''' </summary>
        Private Function GetTableCommands(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ClusterCode As String, ByVal PropertyCodeFieldName As String, ByVal EmployeeNumberFieldName As String, ByVal OriginalPropertyCode As String, ByVal OriginalEmployeeNumber As String, ByVal NewPropertyCode As String, ByVal NewEmployeeNumber As String, ByRef DeletedCommandList As List(Of String)) As List(Of String)
            Dim _Command As String = ""
            Dim _CurrentTable As String = TableName
            Dim _CommandList As New List(Of String)

            Dim _CurrentPropertyCodeFieldName As String
            Dim _CurrentEmployeeNumberFieldName As String

            Dim _ForeignKeyList As New List(Of ForeignKeyConstraint)


            ' Only foreign keys whose source column is this table's employee-number column are
            ' followed. Keys on other columns are ignored.
            _ForeignKeyList = ForeignKeyConstraint.GetForignKeysByTableName(SQLConnection, _CurrentTable, True).Where(Function(FK) FK.SourceColumnName = EmployeeNumberFieldName).ToList
            If _ForeignKeyList.Count = 0 Then
                Return _CommandList
            End If

            _Command = ""

            Dim _PrimaryKeyColumn As New List(Of String)

            ' The copy under the new key must exist before children are repointed, so this insert
            ' is added ahead of every child command.
            _Command = GetInsertEmployeeRecords(SQLConnection, _CurrentTable, ClusterCode, PropertyCodeFieldName, EmployeeNumberFieldName, OriginalPropertyCode, OriginalEmployeeNumber, NewPropertyCode, NewEmployeeNumber)
            _CommandList.Add(_Command)
            DeletedCommandList.Add("Delete from " & _CurrentTable & " where ClusterCode = " & QTS(ClusterCode) & " and " & PropertyCodeFieldName & " = " & QTS(OriginalPropertyCode) & " and " & EmployeeNumberFieldName & " = " & QTS(OriginalEmployeeNumber))
            For Each FK As ForeignKeyConstraint In _ForeignKeyList
                _CurrentTable = FK.ForeignKeyTableName
                _PrimaryKeyColumn = Table.GetPrimaryKeyConstraintColumns(SQLConnection, _CurrentTable)
                ' Child tables may name the columns differently. The child's column is read from
                ' the detail whose Column2Name matches this table's field name.
                _CurrentPropertyCodeFieldName = FK.ForeigKeyDetails.Where(Function(Detail) Detail.Column2Name = PropertyCodeFieldName).Select(Function(Detail) Detail.ForeignColumn1Name).FirstOrDefault
                _CurrentEmployeeNumberFieldName = FK.ForeigKeyDetails.Where(Function(Detail) Detail.Column2Name = EmployeeNumberFieldName).Select(Function(Detail) Detail.ForeignColumn1Name).FirstOrDefault
                If _CurrentEmployeeNumberFieldName Is Nothing Then
                    ' Fallback lookup in the other direction: match Column1Name and take
                    ' ForeignColumn2Name. If neither matches, the field name stays Nothing and is
                    ' concatenated into the SQL as it is.
                    _CurrentEmployeeNumberFieldName = FK.ForeigKeyDetails.Where(Function(Detail) Detail.Column1Name = EmployeeNumberFieldName).Select(Function(Detail) Detail.ForeignColumn2Name).FirstOrDefault
                End If

                ' When the referenced column belongs to the child's primary key, the child may
                ' itself be referenced by further tables, so it is walked recursively.
                If _PrimaryKeyColumn.Contains(FK.TargetColumnName) Then
                    Dim _cList As New List(Of String)

                    _cList = GetTableCommands(SQLConnection, _CurrentTable, ClusterCode, _CurrentPropertyCodeFieldName, _CurrentEmployeeNumberFieldName, OriginalPropertyCode, OriginalEmployeeNumber, NewPropertyCode, NewEmployeeNumber, DeletedCommandList)
                    ' An empty result means nothing references the child, so a plain update is
                    ' enough for it.
                    If _cList.Count > 0 Then
                        _CommandList.AddRange(_cList)
                    Else
                        _Command = GetUpdateEmployeeRecords(SQLConnection, _CurrentTable, ClusterCode, _CurrentPropertyCodeFieldName, _CurrentEmployeeNumberFieldName, OriginalPropertyCode, OriginalEmployeeNumber, NewPropertyCode, NewEmployeeNumber)
                        _CommandList.Add(_Command)
                    End If
                Else
                    _Command = GetUpdateEmployeeRecords(SQLConnection, _CurrentTable, ClusterCode, _CurrentPropertyCodeFieldName, _CurrentEmployeeNumberFieldName, OriginalPropertyCode, OriginalEmployeeNumber, NewPropertyCode, NewEmployeeNumber)
                    _CommandList.Add(_Command)
                End If

            Next
            Return _CommandList
        End Function

        ''' <summary>
        ''' Builds an INSERT ... SELECT that copies the original rows with only the property code
        ''' and employee number replaced. Computed columns are left out. For example, columns
        ''' ClusterCode, PropertyCode, EmployeeNumber and Name give Insert into T
        ''' (PropertyCode,EmployeeNumber,ClusterCode,Name) Select new property, new number,
        ''' ClusterCode, Name From T, filtered on the cluster and the original key.
        ''' </summary>
        Private Function GetInsertEmployeeRecords(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ClusterCode As String, ByVal PropertyCodeFieldName As String, ByVal EmployeeNumberFieldName As String, ByVal OriginalPropertyCode As String, ByVal OriginalEmployeeNumber As String, ByVal NewPropertyCode As String, ByVal NewEmployeeNumber As String) As String
            Dim _Command As String = ""
            Dim _Columns As New List(Of String)
            Dim _ColumnNames As String = ""
            _Columns = Table.GetTableColumnsWithoutComputed(SQLConnection, TableName)
            'Insert Into TableName (PropertyCodeFieldName,EmployeeNumberFieldName,...)
            _Command = "Insert into " & TableName & " (" & PropertyCodeFieldName & "," & EmployeeNumberFieldName & ","
            For ColumnIndex As Integer = 0 To _Columns.Count - 1
                ' The key columns are already listed first, so they are skipped here to avoid
                ' naming them twice.
                If _Columns(ColumnIndex) = PropertyCodeFieldName Then Continue For
                If _Columns(ColumnIndex) = EmployeeNumberFieldName Then Continue For
                _ColumnNames = _ColumnNames & IIf(_ColumnNames = "", "", ",") & _Columns(ColumnIndex)
            Next
            _Command = _Command & _ColumnNames & ")"
            'Insert into TableName (PropertyCodeFieldName, EmployeeNumberFieldName,Column1,Column2,...)
            _Command = _Command & " Select " & QTS(NewPropertyCode) & "," & QTS(NewEmployeeNumber) & ","
            _ColumnNames = ""
            ' The same columns in the same order must be listed again for the SELECT, so the
            ' column list is rebuilt from scratch.
            For ColumnIndex As Integer = 0 To _Columns.Count - 1
                If _Columns(ColumnIndex) = PropertyCodeFieldName Then Continue For
                If _Columns(ColumnIndex) = EmployeeNumberFieldName Then Continue For

                _ColumnNames = _ColumnNames & IIf(_ColumnNames = "", "", ",") & _Columns(ColumnIndex)
            Next
            _Command = _Command & _ColumnNames
            _Command = _Command & " From " & TableName
            _Command = _Command & " Where ClusterCode = " & QTS(ClusterCode) & " and " & PropertyCodeFieldName & " = " & QTS(OriginalPropertyCode) & " and " & EmployeeNumberFieldName & " = " & QTS(OriginalEmployeeNumber)
            Return _Command
        End Function
        ''' <summary>
        ''' Builds an in-place key update for a table that nothing else references. For example,
        ''' table T with fields P and N gives Update T set P = new, N = new Where ClusterCode=
        ''' cluster and P = old and N = old.
        ''' </summary>
        Private Function GetUpdateEmployeeRecords(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal ClusterCode As String, ByVal PropertyCodeFieldName As String, ByVal EmployeeNumberFieldName As String, ByVal OriginalPropertyCode As String, ByVal OriginalEmployeeNumber As String, ByVal NewPropertyCode As String, ByVal NewEmployeeNumber As String) As String
            Dim _Command As String = ""
            _Command = "Update " & TableName & " set " & PropertyCodeFieldName & " = " & QTS(NewPropertyCode) & "," & EmployeeNumberFieldName & " = " & QTS(NewEmployeeNumber)
            _Command = _Command & " Where ClusterCode= " & QTS(ClusterCode) & " and " & PropertyCodeFieldName & " = " & QTS(OriginalPropertyCode) & " and " & EmployeeNumberFieldName & " = " & QTS(OriginalEmployeeNumber)
            Return _Command
        End Function
        ''' <summary>
        ''' Throws when the original employee is missing, when the new number is blank or 000000, or
        ''' when the new number already exists in the same cluster and property.
        ''' </summary>
        Private Sub ValidateChangeEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OriginalEmployeeNumber As String, ByVal EmployeeNumber As String)
            Dim _Employee As Employee
            _Employee = GetEmployee(ClusterCode, PropertyCode, OriginalEmployeeNumber)
            If _Employee Is Nothing Then Throw New EmployeeNotExistsException

            If String.IsNullOrWhiteSpace(EmployeeNumber) Then
                Throw New RequiredFieldException(GetPropertyName(Of Employee, String)(Function(E) E.EmployeeNumber))
            End If

            If EmployeeNumber = "000000" Then
                Throw New InvalidValueException(GetPropertyName(Of Employee, String)(Function(E) E.EmployeeNumber))
            End If

            _Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Not _Employee Is Nothing Then
                Throw New DuplicateKeyException(GetPropertyName(Of Employee, String)(Function(E) E.EmployeeNumber))
            End If
        End Sub

        ''' <summary>
        ''' Finds the tables that reference Employees.EmployeeNumber and builds one delete statement
        ''' for each reference whose target column is in the referencing table's primary key.
        ''' </summary>
        Public Sub DeleteEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String)
            Dim _ST As IST = GetST()
            Dim _DBSchema As DBSchema = _ST.GetDataBaseSchema(ClusterCode)
            Using _sqlConnection As SqlConnection = Connection.GetOpenConnection(_DBSchema.ServerName, _DBSchema.DBName, _DBSchema.DBLoginName, _DBSchema.DBLoginPassword)
            Dim _DeleteCommandList As New List(Of String)
            Dim _ForeignKeyList As New List(Of ForeignKeyConstraint)
            Dim _Command As String
            Dim _PropertyCodeFieldName As String
            Dim _EmployeeNumberFieldName As String
            _Command = ""
            _PropertyCodeFieldName = ""
            _EmployeeNumberFieldName = ""
            ' FindColumnReferences fills _ForeignKeyList, which is passed in, rather than
            ' returning a new list.
            ForeignKeyConstraint.FindColumnReferences(_sqlConnection, _ForeignKeyList, "Employees", "EmployeeNumber")
            Dim _CurrentTable As String = ""
            Dim _PrimaryKeyColumn As New List(Of String)
            ' The list is walked from its last entry to its first, so delete statements are added
            ' in the reverse of the discovery order.
            For Index As Integer = _ForeignKeyList.Count - 1 To 0 Step -1
                _CurrentTable = _ForeignKeyList(Index).ForeignKeyTableName
                _PrimaryKeyColumn = Table.GetPrimaryKeyConstraintColumns(_sqlConnection, _CurrentTable)
                ' The column names are looked up through the Employee property names, because
                ' referencing tables may name their columns differently.
                _PropertyCodeFieldName = _ForeignKeyList(Index).ForeigKeyDetails.Where(Function(Detail) Detail.Column1Name = GetPropertyName(Of Employee, String)(Function(E) E.PropertyCode)).Select(Function(Detail) Detail.ForeignColumn2Name).FirstOrDefault
                _EmployeeNumberFieldName = _ForeignKeyList(Index).ForeigKeyDetails.Where(Function(Detail) Detail.Column2Name = GetPropertyName(Of Employee, String)(Function(E) E.EmployeeNumber)).Select(Function(Detail) Detail.ForeignColumn1Name).FirstOrDefault
                If _EmployeeNumberFieldName Is Nothing Then
                    _EmployeeNumberFieldName = _ForeignKeyList(Index).ForeigKeyDetails.Where(Function(Detail) Detail.Column1Name = GetPropertyName(Of Employee, String)(Function(E) E.EmployeeNumber)).Select(Function(Detail) Detail.ForeignColumn2Name).FirstOrDefault
                End If
                ' Only tables keyed on the employee reference get a delete statement. Other
                ' referencing tables are skipped.
                If (_PrimaryKeyColumn.Contains(_ForeignKeyList(Index).TargetColumnName)) Then
                    _DeleteCommandList.Add("Delete from " & _CurrentTable & " where ClusterCode=" & QTS(ClusterCode) & " and " & _PropertyCodeFieldName & " = " & QTS(PropertyCode) & " and " & _EmployeeNumberFieldName & " = " & QTS(EmployeeNumber))
                End If
            Next
            _sqlConnection.Close()
            End Using

        End Sub

    End Class

End Namespace
