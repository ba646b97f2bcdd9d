' The Daltedex line's SqlConnection helper, as the Bayan line's (006 Bayan/Entities/Extensions/SQL/SQLConnection.vb), which the Daltedex bank export and voucher files (PR.BankExport, PR.VoucherExport) call.
Imports System.Data.SqlClient

Namespace Daltedex.Entities.Extensions.SQL
''' <summary>
''' Builds, but does not open, a SqlClient connection; GetConnection takes its values as arguments
''' and never reads these four properties.
''' </summary>
Public Class SqlConnection

    Public Property ServerName As String
    Public Property DatabaseName As String
    Public Property LoginName As String
    Public Property LoginPassword As String

    Public Shared Function GetConnection(ServerName As String, DatabaseName As String, SQLLoginName As String, SQLLoginPassword As String) As Data.SqlClient.SqlConnection
        Dim oCnt As New Data.SqlClient.SqlConnection
        Dim ConnectionCommand As String = ""
        Dim Pooling As Boolean = False
        Dim Builder As New SqlConnectionStringBuilder

        ' Each Nothing argument becomes an empty string before it reaches the builder.
        Builder.UserID = If(SQLLoginName, "")
        Builder.Password = If(SQLLoginPassword, "")
        Builder.DataSource = If(ServerName, "")
        Builder.InitialCatalog = If(DatabaseName, "")
        ' PersistSecurityInfo keeps the password in ConnectionString after the connection opens.
        Builder.PersistSecurityInfo = True
        Builder.MultipleActiveResultSets = True
        ' With pooling off, each Open makes a new physical connection.
        Builder.Pooling = Pooling
        ' The timeout is in seconds, so opening waits up to 400 seconds.
        Builder.ConnectTimeout = 400
        ConnectionCommand = Builder.ConnectionString

        oCnt.ConnectionString = ConnectionCommand
        ' Returned closed; the caller opens and disposes it.
        Return oCnt
    End Function


End Class
End Namespace
