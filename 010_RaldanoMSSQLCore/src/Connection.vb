' Builds a SQL Server connection that signs in with a SQL login. GetConnection only configures the
' connection, while GetOpenConnection also opens it for the Command helpers that need an open one.
Imports System.Data
Imports System.Data.SqlClient
Public Class Connection
    Public Shared Function GetConnection(ByVal ServerName As String, ByVal DatabaseName As String, ByVal SQLLoginName As String, ByVal SQLLoginPassword As String) As SqlConnection
        Dim SQLConnection As New SqlConnection
        Dim ConnectionPooling As Boolean
        Dim ConnectionString As String = ""
        ConnectionPooling = False
        Dim Builder As New SqlConnectionStringBuilder()
        Builder.UserID = SQLLoginName
        Builder.Password = SQLLoginPassword
        Builder.DataSource = ServerName
        Builder.InitialCatalog = DatabaseName
        ' Keeps the password readable in ConnectionString after the connection opens.
        Builder.PersistSecurityInfo = True
        ' Lets one connection have more than one open result set at a time.
        Builder.MultipleActiveResultSets = True
        ' With pooling off, closing the connection ends the physical session instead of returning
        ' it to a pool.
        Builder.Pooling = ConnectionPooling
        Builder.ConnectTimeout = 15
        ConnectionString = Builder.ConnectionString
        SQLConnection.ConnectionString = ConnectionString
        Return SQLConnection
    End Function
    Public Shared Function GetOpenConnection(ByVal ServerName As String, ByVal DatabaseName As String, ByVal SQLLoginName As String, ByVal SQLLoginPassword As String) As SqlConnection
        Dim SQLConnection As SqlConnection = GetConnection(ServerName, DatabaseName, SQLLoginName, SQLLoginPassword)
        ' Open throws if the server cannot be reached within the 15-second connect timeout set
        ' above.
        If SQLConnection.State <> ConnectionState.Open Then
            SQLConnection.Open()
        End If
        Return SQLConnection
    End Function
End Class
