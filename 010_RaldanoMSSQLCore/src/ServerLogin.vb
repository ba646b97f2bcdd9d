''' <summary>
''' Describes one login with fixed settings. Every method builds SQL from these values: names
''' are bracketed with ] doubled, and literals are quoted with ' doubled.
''' </summary>
Public Class ServerLogin

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private _DBName As String
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DBName() As String
        Get
            Return _DBName
        End Get
    End Property

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private _LoginName As String
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LoginName() As String
        Get
            Return _LoginName
        End Get
    End Property

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private _LoginPassword As String
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LoginPassword() As String
        Get
            Return _LoginPassword
        End Get
    End Property

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private _DBRole As DBRoles
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DBRole() As ServerLogin.DBRoles
        Get
            Return _DBRole
        End Get
    End Property

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private _ServerRole As ServerRoles
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ServerRole() As ServerLogin.ServerRoles
        Get
            Return _ServerRole
        End Get
    End Property

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="DatabaseName"></param>
    ''' <param name="LoginName"></param>
    ''' <param name="LoginPassword"></param>
    ''' <param name="ServerRole"></param>
    ''' <param name="DBRole"></param>
    ''' <remarks></remarks>
    Public Sub New _
    (ByVal DatabaseName As String, ByVal LoginName As String, ByVal LoginPassword As String, ByVal ServerRole As ServerLogin.ServerRoles, ByVal DBRole As ServerLogin.DBRoles)

        ' The fields are set only here and the properties are read-only, so each instance
        ' stays tied to one login and one database.
        Me._DBName = DatabaseName
        Me._ServerRole = ServerRole
        Me._DBRole = DBRole
        Me._LoginName = LoginName
        Me._LoginPassword = LoginPassword

    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Public Sub CreateLogin(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)

        'Check if the specified database login name exists
        Dim Result As Object = Core.Command.ExecuteScalarCommand(SQLConnection, "exec sp_helplogins '" & Replace(LoginName, "'", "''") & "'")

        'If the user does not exist then add the specified login name.
        If Result Is Nothing Then
            ' sp_helplogins returns an empty first result set for an unknown login.
            ' ExecuteScalar then gives Nothing, so the login is created only when it is
            ' absent.
            AddLogin(SQLConnection, "English")
        End If
    End Sub

    ''' <summary>
    ''' Warning: 
    ''' if We use SqlDataReader then We can't drop Database User that belongs to Login name
    ''' because SqlDatareader lock Login name then We can not drop Database's User That has the same Login name (solve)
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Public Sub DeleteLogin(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        'new sql command object
        Dim cmd As New SqlClient.SqlCommand
        cmd.Connection = SQLConnection
        ' sp_helplogins returns two result sets. The first has one row per login (DefDBName,
        ' AUser). The second has one row per database mapping (LoginName, DBName, UserName).
        cmd.CommandText = "exec sp_helplogins '" & Replace(_LoginName, "'", "''") & "'"

        'new data reader object and we use ExecuteReader for performance (R&D Team)
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader(CommandBehavior.Default)

        'If the database login exists then drop else ignore
        If dr.HasRows Then

            'Open new sql data reader object for specified server role,db role
            Dim SysLoginds As SqlClient.SqlDataReader

            'Change Default Database to Master if default database is specified Database
            While dr.Read
                ' DefDBName can be NULL, so IsDBNull is tested first. The comparison ignores
                ' case, so "Sales" matches "SALES".
                If Not IsDBNull(dr.Item("DefDBName")) AndAlso UCase(dr.Item("DefDBName")) = UCase(DBName) Then
                    ' Without MARS a connection allows only one open reader. The reader must
                    ' be closed before ChangeDefaultDB runs another command on the same
                    ' connection.
                    dr.Close()
                    Me.ChangeDefaultDB(SQLConnection)
                    Exit While
                End If
            End While

            ' Closing an already closed reader is allowed, so both loop exits end here.
            dr.Close()

            '1) if the database login maped our specified database
            '2) Delete the database login if only it access to specified database (Solve)
            'If only one user can access Our specified database then We delete the login account that relate with specified user name (solve)
            cmd.CommandText = "exec sp_helplogins '" & Replace(_LoginName, "'", "''") & "'"
            ' The procedure is run again because the reader was closed. NextResult skips to
            ' the second result set of per-database mappings.
            dr = cmd.ExecuteReader(CommandBehavior.Default)
            dr.NextResult()
            'Delete Login user if the user just has one database and it is the specified database
            While dr.Read
                ' Only a mapping in this database whose user name equals the login name causes
                ' the user to be dropped.
                If UCase(dr.Item("DBName")) = UCase(DBName) And UCase(dr.Item("UserName")) = UCase(dr.Item("LoginName")) Then
                    Dim DBUser As String = dr.Item("UserName")
                    ' Closed before DropUser for the same one-open-reader reason.
                    dr.Close()
                    Me.DropUser(SQLConnection)
                    If UCase(DBUser) = UCase(_LoginName) Then
                        Exit While
                    End If
                End If
            End While
            dr.Close()

            'If We do not have specified login user's DB then We drop database login
            cmd.CommandText = "exec sp_helplogins '" & Replace(_LoginName, "'", "''") & "'"
            ' This third run sees the state left by the default database change and the user
            ' drop above.
            SysLoginds = cmd.ExecuteReader(CommandBehavior.Default)
            ' Only the first login row is examined, because the loop always exits after one
            ' pass. The login itself is dropped only when its default database is master and
            ' no database mappings remain.
            If SysLoginds.HasRows Then
                While SysLoginds.Read
                    'if the database login maped any database then jump in
                    If Not IsDBNull(SysLoginds.Item("DefDBName")) AndAlso UCase(SysLoginds.Item("DefDBName")) = UCase("Master") Then
                        'We just use Next Result Because We want to check Second Row of SYSLogin Only
                        SysLoginds.NextResult()
                        'if  We don,nt use Master as Login Map of Other Database Then We just drop External User and Server Login
                        If SysLoginds.HasRows = False Then
                            ' Closed before DropLogin, which needs the connection free of open
                            ' readers.
                            SysLoginds.Close()
                            Me.DropLogin(SQLConnection)
                        End If
                    End If
                    'if end
                    Exit While
                End While
            End If
            SysLoginds.Close()
            'if end
        End If
        'if end

        'if we delete the user then user does not exist
        If DatabaseUserExists(SQLConnection) Then
            ' This check runs even when sp_helplogins found no login. A user in the
            ' connection's current database with the login's name is then still removed.
            Me.DropUser(SQLConnection)
        End If

    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Public Sub ChangeLoginPassword(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        'Change Default Database to Master if We change Password of Login

        'new sql command object
        Dim cmd As New SqlClient.SqlCommand
        cmd.Connection = SQLConnection
        cmd.CommandText = "exec sp_helplogins '" & Replace(_LoginName, "'", "''") & "'"

        'new data reader object and we use ExecuteReader for performance (R&D Team)
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader(CommandBehavior.Default)

        'If the database login exists then drop else ignore
        If dr.HasRows Then
            While dr.Read
                'First We Check Default DB if it is same of Specific DB then We Just Change Password
                'If DefaultDataBase is not Same of Specific DB Then We Check that Is User also can login Specific DB? 
                'If it true then We Change Password Else We just do nothing

                'Initial
                If Not IsDBNull(dr.Item("DefDBName")) AndAlso UCase(dr.Item("DefDBName")) = UCase(DBName) Then
                    ' The reader must be closed before ChangeUserPassword sends ALTER LOGIN on
                    ' the same connection.
                    dr.Close()
                    Me.ChangeUserPassword(SQLConnection)
                    Exit While
                Else
                    If UCase(dr.Item("AUser")) = "YES" Then
                        dr.NextResult()
                        'Check Specific DB is exists in User Login
                        Dim HasDBUser As Boolean = False
                        While dr.Read
                            If UCase(dr.Item("DBName")) = UCase(DBName) And _
                               UCase(dr.Item("LoginName")) = UCase(_LoginName) Then
                                HasDBUser = True
                            End If
                        End While
                        ' The reader must be closed before ChangeUserPassword sends ALTER LOGIN on
                        ' the same connection.
                        dr.Close()
                        If HasDBUser Then
                            Me.ChangeUserPassword(SQLConnection)
                        Else
                            'Ignore
                        End If
                        Exit While
                    Else
                        'Ignore
                    End If
                    'End Initial

                End If

            End While
        End If
        ' Also reached after the reader was closed inside the loop; a second Close is allowed.
        dr.Close()
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <param name="Language"></param>
    ''' <remarks></remarks>
    Private Sub AddLogin(ByVal SQLConnection As SqlClient.SqlConnection, ByVal Language As String)
        Dim SQLCommandText As String
        ' CHECK_EXPIRATION and CHECK_POLICY are off, so the password is not checked against
        ' the Windows password policy and never expires. DBName must name an existing
        ' database, or CREATE LOGIN fails.
        SQLCommandText = "CREATE LOGIN [" & Replace(LoginName, "]", "]]") & "] WITH PASSWORD='" & Replace(_LoginPassword, "'", "''") & "', DEFAULT_DATABASE=[" & Replace(DBName, "]", "]]") & "], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF"
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)

        ' The server role is added after CREATE LOGIN, because sp_addsrvrolemember needs the
        ' login to exist.
        AddServerRole(SQLConnection)

        'If the database user does not exist  then create the database user If the account has not SysAdmin
        ' We just create user that login name 
        ' and if user has db role we put it in specific db
        ' if user has not db role it just is login
        If Me.ServerRole <> ServerRoles.SysAdmin Then
            ' SysAdmin logins get no database user. Members of sysadmin enter every database
            ' as dbo.
            AddUser(SQLConnection)
        End If
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Private Sub AddServerRole(ByVal SQLConnection As SqlClient.SqlConnection)
        'We have login name so, we add server role to it for our specific db server
        Dim strServerRoleToAdd As String = ServerRole.ToString
        ' Every login already belongs to public, and the enum name differs from the server's
        ' role name, so nothing is sent.
        If strServerRoleToAdd = ServerRoles.PublicRole.ToString Then
            Exit Sub
        End If
        ' The enum member name is sent unquoted as the role name, e.g. DBCreator gives
        ' 'DBCreator'. Renaming an enum member changes the SQL sent.
        Dim SQLCommandText As String = "EXEC sp_addsrvrolemember '" & Replace(LoginName, "'", "''") & "','" & strServerRoleToAdd & "'"
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Private Sub AddUser(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        'We have login then we use Alter User and for our specific login name to 
        'give access to specific database .
        'Note: We do not need to give db role because of giving access
        Dim SQLCommandText As String = "Create User [" & Replace(LoginName, "]", "]]") & "] For LOGIN [" & Replace(LoginName, "]", "]]") & "]"
        ' CREATE USER applies to the connection's current database, not to DBName. The user is
        ' named after the login, and DropUser and DatabaseUserExists rely on that name.
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)

        ' The user must exist before it can be added to a database role.
        AddDBRole(SQLConnection)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Private Sub AddDBRole(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        Dim strDBRole As String = DBRole.ToString
        If strDBRole = DBRoles.PublicRole.ToString Then
            Exit Sub
        End If
        ' sp_addrolemember takes the role first and the member second, the reverse of
        ' sp_addsrvrolemember.
        Dim SQLCommandText As String = "EXEC sp_addrolemember '" & strDBRole & "','" & Replace(LoginName, "'", "''") & "'"
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Private Sub DropLogin(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        'We have login name then delete it
        Dim SQLCommandText As String = "Drop Login [" & Replace(_LoginName, "]", "]]") & "]"
        ' DROP LOGIN fails if the login is connected or still owns objects.
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Private Sub DropUser(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        'if user name has password so We delete it
        Dim SQLCommandText As String = "Drop User [" & Replace(_LoginName, "]", "]]") & "]"
        ' Drops from the connection's current database and fails if the user owns a schema or
        ' objects.
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Private Sub ChangeDefaultDB(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        Dim SQLCommandText As String
        SQLCommandText = "Alter Login [" & Replace(_LoginName, "]", "]]") & "] With DEFAULT_DATABASE =Master"
        Command.ExecuteNonQueryCommand(SQLConnection, SQLCommandText)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DatabaseUserExists(ByVal SQLConnection As System.Data.SqlClient.SqlConnection) As Boolean
        Dim SQLCommandText As String
        ' sys.database_principals also lists roles, so a role with the login's name counts as
        ' a match too. Only the current database is searched.
        SQLCommandText = "SELECT name FROM sys.database_principals WHERE name = '" & Replace(_LoginName, "'", "''") & "'"
        Dim Result As Object = Core.Command.ExecuteScalarCommand(SQLConnection, SQLCommandText)
        If Not Result Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="SQLConnection"></param>
    ''' <remarks></remarks>
    Private Sub ChangeUserPassword(ByVal SQLConnection As System.Data.SqlClient.SqlConnection)
        'Create command 
        Dim Cmd As New SqlClient.SqlCommand
        Cmd.Connection = SQLConnection
        ' The N prefix sends the password as Unicode, so non-ASCII characters are kept.
        Cmd.CommandText = "ALTER LOGIN [" & Replace(_LoginName, "]", "]]") & "] WITH PASSWORD=N'" & Replace(_LoginPassword, "'", "''") & "';"

        'alter user password
        Cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Enum ServerRoles
        ''' <summary>
        ''' ToString of each member is sent to the server as the role name, so names must stay
        ''' spelled as the server roles. PublicRole is never sent.
        ''' </summary>
        PublicRole
        BulkAdmin
        DBCreator
        DiskAdmin
        ProcessAdmin
        SecurityAdmin
        ServerAdmin
        SetupAdmin
        SysAdmin
    End Enum

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Enum DBRoles
        ''' <summary>
        ''' Member names are sent verbatim as database role names through ToString. PublicRole
        ''' is never sent.
        ''' </summary>
        PublicRole
        DB_Owner
        DB_SecurityAdmin
        DB_AccessAdmin
        DB_BackupOperator
        DB_DDLAdmin
        DB_DataWriter
        DB_DataReader
        DB_DenyDataWriter
        DB_DenyDataReader
    End Enum

End Class
