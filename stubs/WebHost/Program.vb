' Starts the report web site (013) on localhost. Debian's xsp4 4.2 stops at start-up on Mono 6.8
' (it needs TLS types that Mono.Security no longer has), so this does what xsp4 does for plain
' HTTP: it creates the site's ASP.NET application domain and hands it the requests of an
' HttpListener.
'   mono 013_Report/src/bin/Report.Host.exe [--port 8013] [--root 013_Report/src]
Imports System.IO
Imports System.Web.Hosting

Module Program

    Function Main(ByVal args As String()) As Integer
        Dim port As Integer = 8013
        Dim root As String = Directory.GetCurrentDirectory()
        For i As Integer = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = Integer.Parse(args(i + 1))
                Case "--root" : root = args(i + 1)
            End Select
        Next
        root = Path.GetFullPath(root)

        Dim host As SiteHost = CType(ApplicationHost.CreateApplicationHost(GetType(SiteHost), "/", root), SiteHost)
        Dim prefix As String = "http://localhost:" & port & "/"
        Console.WriteLine("Serving " & root & " at " & prefix)
        host.Listen(prefix)
        Return 0
    End Function

End Module
