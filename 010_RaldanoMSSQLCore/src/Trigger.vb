' Lists, creates, drops, enables and disables SQL Server triggers through a caller-supplied
' connection, keeping no state between calls. Each public method builds T-SQL text, mostly through
' the private command-text builders, and hands it to the shared Command helpers to run. Enable,
' disable and add first call TriggerExists, so they act only when the name-only existence check
' gives the expected answer.
Imports System.Data.SqlClient
Public Class Trigger

#Region "Public Methods"
    Public Shared Function GetTriggers(ByVal SQLConnection As SqlConnection) As List(Of String)
        ' Type 'TR' in sysobjects selects trigger objects; aliasing name as TriggerName fixes the
        ' column read in the loop below.
        Dim SQL As String = "Select name as TriggerName From sysobjects "
        SQL &= " where type = 'TR'"

        Dim DT As DataTable
        Dim TriggerList As List(Of String)
        DT = Command.ExecuteDataAdapterCommand(SQLConnection, SQL)
        TriggerList = New List(Of String)
        ' When no triggers exist the loop body never runs and an empty list is returned.
        For i As Integer = 0 To DT.Rows.Count - 1
            TriggerList.Add(DT.Rows(i)("TriggerName"))
        Next

        Return TriggerList
    End Function

    Public Shared Sub DropTrigger(ByVal SQLConnection As SqlConnection, ByVal TriggerName As String)
        Dim SQL As String = ""
        ' The name is placed in the statement as given, so a schema-qualified or bracketed name
        ' passes straight through.
        SQL = Trigger.GetDropTriggerCommandText(TriggerName)
        Command.ExecuteNonQueryCommand(SQLConnection, SQL)
    End Sub

    Public Shared Function TriggerExists(ByVal SQLConnection As SqlConnection, ByVal TriggerName As String) As Boolean
        ' The match is on trigger name alone, not on table, so a same-named trigger anywhere in
        ' sys.triggers counts as existing.
        Dim SQL As String = "Select top 1 name FROM sys.triggers"
        ' Single quotes are doubled so the name stays inside the literal, e.g. O'Brien becomes
        ' 'O''Brien'.
        SQL &= " where name = '" & Replace(TriggerName, "'", "''") & "'"

        ' A Nothing scalar is taken to mean no matching row; any other returned value means the
        ' trigger exists.
        If Command.ExecuteScalarCommand(SQLConnection, SQL) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Shared Function IsTriggerDisabled(ByVal SQLConnection As SqlConnection, ByVal TriggerName As String) As Boolean
        Dim SQL As String = "Select top 1  is_disabled FROM sys.triggers"
        SQL &= " where name = '" & Replace(TriggerName, "'", "''") & "'"
        ' The is_disabled bit comes back as the scalar object and is turned into a Boolean.
        Dim Disabled As Boolean = Convert.ToBoolean(Command.ExecuteScalarCommand(SQLConnection, SQL))
        Return Disabled
    End Function

    Public Shared Sub EnableTrigger(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal TriggerName As String)
        ' When the trigger is absent the method returns quietly instead of letting the server
        ' reject the statement.
        If TriggerExists(SQLConnection, TriggerName) = False Then Exit Sub

        Dim SQL As String = ""
        SQL = Trigger.GetEnableTriggerCommandText(TableName, TriggerName)
        Command.ExecuteNonQueryCommand(SQLConnection, SQL)
    End Sub
    Public Shared Sub DisableTrigger(ByVal SQLConnection As SqlConnection, ByVal TableName As String, ByVal TriggerName As String)
        If TriggerExists(SQLConnection, TriggerName) = False Then Exit Sub

        Dim SQL As String = ""
        SQL = Trigger.GetDisableTriggerCommandText(TableName, TriggerName)
        Command.ExecuteNonQueryCommand(SQLConnection, SQL)
    End Sub

    Public Shared Sub AddTrigger(ByVal SQLConnection As SqlConnection, _
                                 ByVal TableName As String, _
                                 ByVal TriggerName As String, _
                                 ByVal TriggerText As String, _
                                 ByVal OnInsert As Boolean, _
                                 ByVal OnUpdate As Boolean, _
                                 ByVal OnDelete As Boolean)
        ' An existing trigger of the same name is left untouched; its body is not replaced with
        ' TriggerText.
        If TriggerExists(SQLConnection, TriggerName) = True Then Exit Sub
        Dim SQL As String = ""
        SQL = Trigger.GetAddTriggerCommandText(TableName, TriggerName, TriggerText, _
                                               OnInsert, OnUpdate, OnDelete)
        Command.ExecuteNonQueryCommand(SQLConnection, SQL)
    End Sub

#End Region

#Region "Private Functions"

    Private Shared Function GetDropTriggerCommandText(ByVal TriggerName As String) As String
        Dim SQL As String = ""
        SQL = "Drop Trigger " & TriggerName
        Return SQL
    End Function

    Private Shared Function GetEnableTriggerCommandText(ByVal TableName As String, ByVal TriggerName As String) As String
        Dim SQL As String = ""
        SQL = "Enable TRIGGER " & TriggerName & " ON " & TableName
        Return SQL
    End Function

    Private Shared Function GetDisableTriggerCommandText(ByVal TableName As String, ByVal TriggerName As String) As String
        Dim SQL As String = ""
        SQL = "Disable TRIGGER " & TriggerName & " ON " & TableName
        Return SQL
    End Function

    Private Shared Function GetAddTriggerCommandText(ByVal TableName As String, _
                                                     ByVal TriggerName As String, _
                                                     ByVal TriggerText As String, _
                                                     ByVal OnInsert As Boolean, _
                                                     ByVal OnUpdate As Boolean, _
                                                     ByVal OnDelete As Boolean) As String
        Dim SQL As String = ""
        ' CR LF pairs split the CREATE TRIGGER statement into separate lines.
        SQL = "Create Trigger " & TriggerName & Chr(13) & Chr(10)
        SQL &= " On " & TableName & Chr(13) & Chr(10)

        ' Events are always added in the order Insert, Delete, Update, whatever order the flags
        ' are passed in. For example, OnInsert and OnUpdate set gives "AFTER Insert, Update".
        Dim Events As New List(Of String)
        If OnInsert Then Events.Add("Insert")
        If OnDelete Then Events.Add("Delete")
        If OnUpdate Then Events.Add("Update")
        SQL &= " AFTER " & String.Join(", ", Events) & " As Begin " & Chr(13) & Chr(10)
        ' TriggerText becomes the body between Begin and End, so it must be the statements only,
        ' without its own CREATE header.
        SQL &= TriggerText & Chr(13) & Chr(10)
        SQL &= " End"
        Return SQL
    End Function
#End Region

End Class
