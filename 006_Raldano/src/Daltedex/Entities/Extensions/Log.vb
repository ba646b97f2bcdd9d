' The Daltedex line's Log, as the Bayan line's Log (006 Bayan/Entities/Extensions/Log.vb) that the Daltedex TK files call.
Imports System.Reflection
Imports System.IO
Imports System.Runtime.CompilerServices

Namespace Daltedex.Entities.Extensions
Public Class Log

#Region "Declaration"

    ''' <summary>
    ''' Written after every entry, so each entry in the file ends with this line.
    ''' </summary>
    Private Const SepraterLine As String = "-------------------------------------------------------------------------------"

    ''' <summary>
    ''' Off by default, so WriteEntry writes nothing until a caller sets this to True.
    ''' WriteException does not check it and writes either way.
    ''' </summary>
    Public Shared Enabled As Boolean = False


    ''' <summary>
    ''' Starts at 1, so by default only entries of level 1 or lower are written.
    ''' </summary>
    Private Shared _LevelOfLogging As Integer = 1
    Public Shared Property LevelOfLogging() As Integer
        Get
            Return _LevelOfLogging
        End Get
        Set(value As Integer)
            If value <= 0 Then Throw New Exception("Level of logging must be positive.")
            _LevelOfLogging = value
        End Set
    End Property

#End Region

#Region "Methods"


    ''' <summary>
    ''' Creates a log entry using StackTrace to get more details
    ''' </summary>
    ''' <param name="Message">The message to be logged.</param>    
    Public Shared Sub WriteEntry(ByVal Message As String, Optional ByVal EntryLevel As Integer = 1, <CallerMemberName()> _
                                    Optional ByVal MemberName As String = Nothing, <CallerFilePath()> Optional ByVal SourceFilePath As String = Nothing, <CallerLineNumber()> Optional ByVal SourceLineNumber As Integer = Nothing)

        If Not Log.Enabled Then
            Return
        End If

        ' An entry is written only when its level is at or below LevelOfLogging: with
        ' LevelOfLogging 2, levels 1 and 2 are written and level 3 is skipped.
        If EntryLevel > Log.LevelOfLogging Then
            Return
        End If

        ' Each line goes through its own WriteLogMessageToFile call, which opens and closes the
        ' log file every time.
        WriteLogMessageToFile("Message: " & Message)
        WriteLogMessageToFile("Member Name: " & MemberName)
        WriteLogMessageToFile("Source Line Number: " & SourceLineNumber)
        ' GetCallingAssembly here names the assembly whose code called WriteEntry.
        WriteLogMessageToFile("Assembly=" & Assembly.GetCallingAssembly().GetName().Name)

        WriteLogMessageToFile("Time: " & Format(DateTime.Now(), "dd/MM/yyyy HH:mm:ss.fff"))
        WriteLogMessageToFile(SepraterLine)
    End Sub


    ''' <summary>
    ''' Creates an exception entry using exception that is passed in parameter.
    ''' </summary>
    ''' <param name="Exception">The exception to be logged</param>
    Public Shared Sub WriteException(ByVal Exception As Exception)

        Dim Trace As String
        Dim MemberName As String
        Dim SourceLineNumber As String

        ' Keeps only the last "at " frame of the trace. StackTrace must not be Nothing, so the
        ' exception must have been thrown.
        Trace = Exception.StackTrace.Substring(Exception.StackTrace.LastIndexOf("at ", StringComparison.CurrentCultureIgnoreCase))
        SourceLineNumber = Trace.Substring(Trace.LastIndexOf("line ") + 5)
        If Trace.IndexOf(" in ") >= 0 Then
            MemberName = Trace.Substring(Trace.IndexOf("at ") + 3, Trace.IndexOf(" in ") - (Trace.IndexOf("at ") + 3))
        Else
            MemberName = Trace.Substring(Trace.IndexOf("at ") + 3)
        End If

        WriteLogMessageToFile("Exception: " & Exception.Message)
        ' Only the first inner exception's message is logged; deeper ones are not followed.
        If Not Exception.InnerException Is Nothing Then
            WriteLogMessageToFile("Inner Exception: " & Exception.InnerException.Message)
        End If
        WriteLogMessageToFile("Member Name: " & MemberName)
        WriteLogMessageToFile("Source Line Number: " & SourceLineNumber)
        WriteLogMessageToFile("Assembly=" & Assembly.GetCallingAssembly().GetName().Name)

        WriteLogMessageToFile("Time: " & Format(DateTime.Now(), "dd/MM/yyyy HH:mm:ss.fff"))
        WriteLogMessageToFile(SepraterLine)

    End Sub

    ''' <summary>
    ''' Writes a log in log file based on parameter that is passed.
    ''' </summary>
    ''' <param name="TraceMessage">Content of message to be logged.</param>
    Private Shared Sub WriteLogMessageToFile(ByVal TraceMessage As String)

        Dim FilePath As String
        FilePath = AppDomain.CurrentDomain.BaseDirectory

        ' The True argument appends rather than overwrites. With an entry assembly named App, the
        ' file is AppLog.txt in the base directory.
        Using writer As StreamWriter = New StreamWriter(FilePath & String.Format("\{0}Log.txt", GetEntryAssembly().GetName().Name), True)

            writer.Write(TraceMessage & vbCrLf)
        End Using
    End Sub

    Private Shared Function GetEntryAssembly() As Assembly
        Dim lEntryAssembly As Assembly = Nothing
        ' GetEntryAssembly can return Nothing in some hosts, so the file name then falls back to
        ' the assembly holding this class.
        lEntryAssembly = Assembly.GetEntryAssembly()
        If lEntryAssembly Is Nothing Then
            lEntryAssembly = Assembly.GetExecutingAssembly()
        End If

        If lEntryAssembly Is Nothing Then
            Throw New NotImplementedException("Cannot distinguish assembly")
        End If
        Return lEntryAssembly
    End Function

#End Region

End Class
End Namespace
