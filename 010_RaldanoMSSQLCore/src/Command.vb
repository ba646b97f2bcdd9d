' Runs one T-SQL text on a caller-supplied connection with a 300-second command timeout. One
' helper returns the first column of the first row, one discards any results, and one fills a
' DataTable.
Imports System.Data
Imports System.Data.SqlClient
Public Class Command

    ''' <summary>
    ''' Returns Nothing when the query yields no rows and DBNull.Value when the first value is NULL;
    ''' ColumnExists depends on the Nothing case.
    ''' </summary>
    Public Shared Function ExecuteScalarCommand(ByVal SQLConnection As SqlConnection, ByVal CommandText As String) As Object
        Dim ReturnValue As Object = Nothing
        Dim SQLCommand As New SqlCommand()
        SQLCommand.CommandTimeout = 300
        SQLCommand.Connection = SQLConnection
        SQLCommand.CommandText = CommandText
        ReturnValue = SQLCommand.ExecuteScalar
        Return ReturnValue
    End Function
    ''' <summary>
    ''' The connection must already be open, because ExecuteNonQuery does not open it the way the
    ''' data adapter's Fill does.
    ''' </summary>
    Public Shared Sub ExecuteNonQueryCommand(ByVal SQLConnection As SqlConnection, ByVal CommandText As String)
        Dim ReturnValue As Object = Nothing
        Dim SQLCommand As New SqlCommand()
        SQLCommand.CommandTimeout = 300
        SQLCommand.Connection = SQLConnection
        SQLCommand.CommandText = CommandText
        SQLCommand.ExecuteNonQuery()
    End Sub
    Public Shared Function ExecuteDataAdapterCommand(ByVal SQLConnection As SqlConnection, ByVal CommandText As String) As DataTable
        Dim ReturnValue As Object = Nothing
        Dim SQLCommand As New SqlCommand()
        SQLCommand.CommandTimeout = 300
        SQLCommand.Connection = SQLConnection
        SQLCommand.CommandText = CommandText
        Dim DT As New DataTable
        ' The adapter uses the command above, so the timeout set above also
        ' applies to Fill. Fill opens and closes the connection itself if it is closed.
        Dim DA As New SqlDataAdapter(SQLCommand)
        DA.Fill(DT)
        ReturnValue = DT
        Return CType(ReturnValue, DataTable)
    End Function
End Class
