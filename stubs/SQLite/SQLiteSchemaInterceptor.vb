' Stand-in for SQL Server (see shared PROJECT.md, "Stand-ins"): gives a SQLite database that has
' no tables yet (a file that did not exist before the connection opened it) the schema of its
' model. The schema is the embedded resource "<Model>.sql" that ships beside the model
' "<Model>.csdl|.ssdl|.msl"; <Model> is read from the store container "<Model>StoreContainer" of
' the context that runs the command.
Imports System.Collections.Concurrent
Imports System.Data.Common
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.Infrastructure.Interception
Imports System.Data.SQLite
Imports System.IO

Public Class SQLiteSchemaInterceptor
    Inherits DbCommandInterceptor

    Private Const StoreContainerSuffix As String = "StoreContainer"

    ' Database files already looked at in this process.
    Private ReadOnly _checked As New ConcurrentDictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)

    Public Overrides Sub NonQueryExecuting(command As DbCommand, interceptionContext As DbCommandInterceptionContext(Of Integer))
        EnsureSchema(command, interceptionContext)
    End Sub

    Public Overrides Sub ReaderExecuting(command As DbCommand, interceptionContext As DbCommandInterceptionContext(Of DbDataReader))
        EnsureSchema(command, interceptionContext)
    End Sub

    Public Overrides Sub ScalarExecuting(command As DbCommand, interceptionContext As DbCommandInterceptionContext(Of Object))
        EnsureSchema(command, interceptionContext)
    End Sub

    Private Sub EnsureSchema(command As DbCommand, interceptionContext As DbCommandInterceptionContext)
        Dim connection = TryCast(command.Connection, SQLiteConnection)
        If connection Is Nothing OrElse connection.State <> ConnectionState.Open Then Return

        Dim fileName As String = connection.FileName
        If String.IsNullOrEmpty(fileName) OrElse _checked.ContainsKey(fileName) Then Return

        Dim schema As String = Nothing
        For Each oc In interceptionContext.ObjectContexts
            schema = FindSchema(oc.MetadataWorkspace)
            If schema IsNot Nothing Then Exit For
        Next
        If schema Is Nothing Then Return

        SyncLock _checked
            If _checked.ContainsKey(fileName) Then Return

            Using check As New SQLiteCommand("SELECT count(*) FROM sqlite_master WHERE type = 'table'", connection, TryCast(command.Transaction, SQLiteTransaction))
                If Convert.ToInt64(check.ExecuteScalar()) = 0 Then
                    Using create As New SQLiteCommand(schema, connection, TryCast(command.Transaction, SQLiteTransaction))
                        create.ExecuteNonQuery()
                    End Using
                End If
            End Using

            _checked(fileName) = True
        End SyncLock
    End Sub

    ' The schema script of the model whose store container the workspace holds, or Nothing.
    Private Shared Function FindSchema(workspace As System.Data.Entity.Core.Metadata.Edm.MetadataWorkspace) As String
        Dim containers As IEnumerable(Of EntityContainer) = Nothing
        If Not workspace.TryGetItemCollection(DataSpace.SSpace, Nothing) Then Return Nothing
        containers = workspace.GetItems(Of EntityContainer)(DataSpace.SSpace)

        For Each container In containers
            If Not container.Name.EndsWith(StoreContainerSuffix, StringComparison.Ordinal) Then Continue For
            Dim resourceName As String = container.Name.Substring(0, container.Name.Length - StoreContainerSuffix.Length) & ".sql"

            For Each asm In AppDomain.CurrentDomain.GetAssemblies()
                If asm.IsDynamic Then Continue For
                For Each name In asm.GetManifestResourceNames()
                    If name = resourceName OrElse name.EndsWith("." & resourceName, StringComparison.Ordinal) Then
                        Using reader As New StreamReader(asm.GetManifestResourceStream(name))
                            Return reader.ReadToEnd()
                        End Using
                    End If
                Next
            Next
        Next

        Return Nothing
    End Function

End Class
