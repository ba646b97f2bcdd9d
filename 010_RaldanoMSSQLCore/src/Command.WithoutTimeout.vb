' Runs raw SQL text against a connection the caller supplies, returning nothing, a single value,
' or a filled DataTable. Each call builds a fresh SqlCommand with the default timeout, so the
' caller must open the connection and handle any transaction.
Imports System.Data.SqlClient

Public NotInheritable Class Command
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SqlConnection"></param>
    ''' <param name="SqlCommand"></param>
    ''' <remarks></remarks>
    Public Shared Sub ExecuteNonQueryCommand(ByVal SqlConnection As SqlConnection, ByVal SqlCommand As String)
        Dim cmd As New SqlCommand()
        cmd.Connection = SqlConnection
        cmd.CommandText = SqlCommand
        ' ExecuteNonQuery needs the connection to be open already, because nothing here opens or
        ' closes it.
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SqlConnection"></param>
    ''' <param name="SqlCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalarCommand(ByVal SqlConnection As System.Data.SqlClient.SqlConnection, ByVal SqlCommand As String) As Object
        Dim cmd As New SqlCommand()
        cmd.Connection = SqlConnection
        cmd.CommandText = SqlCommand
        ' Returns the first column of the first row, or Nothing when no rows come back;
        ' TableExists relies on that Nothing to mean the table is absent.
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SqlConnection"></param>
    ''' <param name="SqlCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataAdapterCommand(ByVal SqlConnection As SqlConnection, ByVal SqlCommand As String) As System.Data.DataTable
        Dim cmd As New SqlCommand()
        cmd.Connection = SqlConnection
        cmd.CommandText = SqlCommand
        Dim Adapter As New SqlDataAdapter(cmd)
        Dim dt As New DataTable
        ' Fill opens a closed connection itself and closes it again afterwards, so this method
        ' also works before the connection is opened.
        Adapter.Fill(dt)
        Return dt
    End Function

End Class
