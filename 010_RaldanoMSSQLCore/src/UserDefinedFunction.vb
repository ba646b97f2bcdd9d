' Lists and drops user-defined functions on a SQL Server connection. GetUserDefinedFunctions reads
' names from sysobjects, and DropUserDefinedFunction builds a DROP FUNCTION statement and hands it
' to the shared Command helper.
Imports System.Data.SqlClient

Public Class UserDefinedFunction

#Region "Public Methods"
	Public Shared Function GetUserDefinedFunctions(ByVal SQLConnection As SqlConnection) As List(Of String)
		Dim SQL As String = "Select name as FunctionName From sysobjects "
		' FN, IF and TF are the scalar, inline table-valued and table-valued function types. Names
		' whose first two characters compare equal to 'fn' are excluded, so fnTotal is left out
		' and GetTotal is kept.
		SQL &= " where type In (N'FN', N'IF', N'TF') and Left(name,2) <> 'fn'"

		Dim DT As DataTable
		Dim FunctionList As List(Of String) = New List(Of String)
		DT = Command.ExecuteDataAdapterCommand(SQLConnection, SQL)
		For i As Integer = 0 To DT.Rows.Count - 1
			FunctionList.Add(DT.Rows(i)("FunctionName"))
		Next

		Return FunctionList
	End Function

	Public Shared Sub DropUserDefinedFunction(ByVal SQLConnection As SqlConnection, ByVal FunctionName As String)
		Dim SQL As String = ""
		SQL = UserDefinedFunction.GetDropUserDefinedFunctionCommandText(FunctionName)
		Command.ExecuteNonQueryCommand(SQLConnection, SQL)
	End Sub

#End Region

#Region "Private Functions"

	Private Shared Function GetDropUserDefinedFunctionCommandText(ByVal FunctionName As String) As String
		Dim SQL As String = ""
		' The function name is appended as given, so it may include a schema prefix.
		SQL = "Drop Function " & FunctionName
		Return SQL
	End Function
#End Region

End Class
