' Appends timestamped entries to a text log with one file per calendar day, where a derived class
' supplies the folder, the on/off switch and optional user, OS and source details. Each WriteLine
' call opens the file in append mode, writes a header line and then the message line, and closes
' the file again. LogError reduces an exception to its last stack frame and message and routes it
' through WriteLine.
Imports System.IO
Public MustInherit Class EventsLog

    Private LogFileName As String = "Log"
    Private LogFile As StreamWriter
    Protected MustOverride ReadOnly Property LogEnabled() As Boolean
    Protected MustOverride ReadOnly Property GetLogFileRoot() As String

    Protected Overridable ReadOnly Property GetUserInfo() As String
        Get
            Return Nothing
        End Get
    End Property

    Protected Overridable ReadOnly Property GetEventSourceInfo() As String
        Get
            Return Nothing
        End Get
    End Property

    Protected Overridable ReadOnly Property GetOSInfo() As String
        Get
            Return Nothing
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal LogFileName As String)
        Me.New()
        Me.LogFileName = LogFileName
    End Sub

    Public Sub WriteLine(ByVal Msg As String)
        If Not LogEnabled Then Exit Sub

        ' Any failure while opening or writing is swallowed, so logging never throws to the
        ' caller.
        Try
            ' GetLogFileRoot is concatenated directly, so it must end with a path separator; a
            ' root "D:\Logs\" gives "D:\Logs\Log_" plus an eight-digit yyyyMMdd date plus ".Log".
            LogFile = My.Computer.FileSystem.OpenTextFileWriter(GetLogFileRoot & LogFileName & "_" & Format(Today, "yyyyMMdd") & ".Log", True)

            Dim clsName As String = "[USER:N/A]"
            Dim UserName = GetUserInfo
            Dim EvntSource = "[SOURCE:N/A]"
            Dim EvntSrceName = GetEventSourceInfo
            Dim osName As String = "[OS:N/A]"
            Dim osNameInfo = GetOSInfo

            ' A Nothing from an override keeps the N/A placeholder, so the header always has three
            ' tab-separated fields.
            If UserName IsNot Nothing Then clsName = "[USER:" & UserName & "]"
            If EvntSrceName IsNot Nothing Then EvntSource = "[SOURCE:" & EvntSrceName & "]"
            If osNameInfo IsNot Nothing Then osName = "[OS:" & osNameInfo & "]"

            LogFile.WriteLine(Now & vbTab & clsName & vbTab & osName & vbTab & EvntSource)
            LogFile.WriteLine(Now & vbTab & Msg)
        Catch ex As Exception
        Finally
            ' The writer is closed and cleared on every path, so no file handle stays open between
            ' calls.
            Try
                If LogFile IsNot Nothing Then LogFile.Close()
            Catch
            End Try
            LogFile = Nothing
        End Try

    End Sub

    Public Sub LogError(ByVal Ex As Exception)
        If Ex Is Nothing Then Exit Sub

        ' The last "at " in the trace marks the last frame listed; an exception that was never
        ' thrown has no trace, giving -1 and an empty frame.
        Dim iStartIndex As Integer = If(Ex.StackTrace Is Nothing, -1, Ex.StackTrace.LastIndexOf("at ", StringComparison.CurrentCultureIgnoreCase))
        Dim strStackTrace As String = ""

        If iStartIndex >= 0 Then strStackTrace = Ex.StackTrace.Substring(iStartIndex)

        WriteLine("ERROR" & vbTab & strStackTrace & vbTab & Ex.Message)

    End Sub

End Class
