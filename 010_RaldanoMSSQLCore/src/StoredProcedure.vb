''' <summary>
''' Lists user stored procedures through a sysobjects query and drops one by name, building the DROP
''' text apart from running it. Both paths send their SQL through Command over the caller's
''' connection.
''' </summary>
Public Class StoredProcedure

    Public Shared Function GetStoredProcedures(ByVal SQLConnection As System.Data.SqlClient.SqlConnection) As List(Of String)
        Dim SQLCommandText As String = "Select name as ProcedureName From sysobjects "
        ' P and PC are T-SQL and CLR procedures. Procedures shipped with SQL Server are left
        ' out, so a user procedure such as "spGetOrders" is kept.
        SQLCommandText &= " where type In ('P','PC') and IsNull(OBJECTPROPERTY(id, 'IsMSShipped'), 0) = 0"
        Dim Result As DataTable = Core.Command.ExecuteDataAdapterCommand(SQLConnection, SQLCommandText)
        Dim Outputs As New List(Of String)
        ' When no procedures match, the result is an empty list, not Nothing.
        For i As Integer = 0 To Result.Rows.Count - 1
            Outputs.Add(Result.Rows(i).Item("ProcedureName"))
        Next
        Return Outputs
    End Function

    Public Shared Sub DropStoredProcedure(ByVal SQLConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal ProcedureName As String)
        Dim SQLCommandText As String = ""
        SQLCommandText = GetDropStoredProcedureCommandText(ProcedureName)
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    Private Shared Function GetDropStoredProcedureCommandText(ByVal ProcedureName As String) As String
        Dim SQLCommandText As String = ""
        ' Doubling ] keeps the name inside one bracketed identifier, so a]b becomes [a]]b]. A
        ' schema-qualified name such as dbo.x is bracketed whole, as [dbo.x].
        SQLCommandText = "Drop Procedure [" & Replace(ProcedureName, "]", "]]") & "]"
        Return SQLCommandText
    End Function

End Class
