' Part of the stand-in for xsp4 (the Mono ASP.NET web server), see Program.vb.
' Lives in the site's ASP.NET application domain: listens on the given prefix and runs each
' request through ASP.NET until the process ends.
Imports System.Net
Imports System.Web

Public Class SiteHost
    Inherits MarshalByRefObject

    Public Sub Listen(ByVal prefix As String)
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Do
            HttpRuntime.ProcessRequest(New ListenerWorkerRequest(listener.GetContext()))
        Loop
    End Sub

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

End Class
