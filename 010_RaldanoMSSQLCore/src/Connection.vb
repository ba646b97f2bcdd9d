Imports System.Data
Imports System.Data.SqlClient
Public Class Connection
    ''' <summary>
    ''' Returns an unopened connection that uses SQL Server authentication. The caller owns it and
    ''' must dispose of it.
    ''' </summary>
    Public Shared Function GetConnection(ByVal ServerName As String, ByVal DatabaseName As String, ByVal SQLLoginName As String, ByVal SQLLoginPassword As String) As SqlConnection
        Dim SQLConnection As New SqlConnection
        Dim ConnectionPooling As Boolean
        Dim ConnectionString As String = ""
        ConnectionPooling = False
        ' With pooling off, every connection is a new physical one. MARS lets several readers stay
        ' open on one connection.
        ConnectionString = "User ID=" & SQLLoginName & _
                            ";Password=" & SQLLoginPassword & _
                            ";Data Source=" & ServerName & _
                            ";Initial Catalog=" & DatabaseName & _
                            ";Persist Security Info=True" & _
                            ";MultipleActiveResultSets=True;" & _
                            ";Pooling =" & IIf(ConnectionPooling, " true ", " False ") & ";" & _
                            "Connect Timeout=15"
        SQLConnection.ConnectionString = ConnectionString
        Return SQLConnection
    End Function
    Public Shared Function GetOpenConnection(ByVal ServerName As String, ByVal DatabaseName As String, ByVal SQLLoginName As String, ByVal SQLLoginPassword As String) As SqlConnection
        Dim SQLConnection As SqlConnection = GetConnection(ServerName, DatabaseName, SQLLoginName, SQLLoginPassword)
        If SQLConnection.State <> ConnectionState.Open Then
            ' The new connection is opened before it is returned, and the caller must close it.
            SQLConnection.Open()
        End If
        Return SQLConnection
    End Function
End Class
