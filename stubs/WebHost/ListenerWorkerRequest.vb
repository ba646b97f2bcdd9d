' Part of the stand-in for xsp4 (the Mono ASP.NET web server), see Program.vb.
' One HttpListener request as ASP.NET sees it: request line, headers and body from the listener,
' status, headers and body back to it.
Imports System.IO
Imports System.Net
Imports System.Web.Hosting

''' <summary>
''' Serves each ASP.NET request straight from its HttpListenerContext: the request line, headers and
''' body are read from the listener request as ASP.NET asks for them, and no part of the body is
''' preloaded, so ASP.NET reads all of it through ReadEntityBody. Status, headers and body go
''' straight to the listener response, which EndOfRequest closes. Connection, Keep-Alive and
''' Transfer-Encoding headers are dropped, while Content-Length and Content-Type are set as response
''' properties.
''' </summary>
Friend Class ListenerWorkerRequest
    Inherits SimpleWorkerRequest

    Private ReadOnly _context As HttpListenerContext

    Public Sub New(ByVal context As HttpListenerContext)
        MyBase.New(context.Request.Url.AbsolutePath.TrimStart("/"c), context.Request.Url.Query.TrimStart("?"c), TextWriter.Null)
        _context = context
    End Sub

    Public Overrides Function GetHttpVerbName() As String
        Return _context.Request.HttpMethod
    End Function

    Public Overrides Function GetHttpVersion() As String
        Return "HTTP/" & _context.Request.ProtocolVersion.ToString()
    End Function

    Public Overrides Function GetRawUrl() As String
        Return _context.Request.RawUrl
    End Function

    Public Overrides Function GetRemoteAddress() As String
        Return _context.Request.RemoteEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetRemotePort() As Integer
        Return _context.Request.RemoteEndPoint.Port
    End Function

    Public Overrides Function GetLocalAddress() As String
        Return _context.Request.LocalEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetLocalPort() As Integer
        Return _context.Request.LocalEndPoint.Port
    End Function

    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        Return _context.Request.Headers(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
        Return _context.Request.Headers(name)
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim headers As New List(Of String())
        For Each name As String In _context.Request.Headers.AllKeys
            If GetKnownRequestHeaderIndex(name) < 0 Then headers.Add({name, _context.Request.Headers(name)})
        Next
        Return headers.ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return Nothing
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return False
    End Function

    Public Overrides Function ReadEntityBody(ByVal buffer As Byte(), ByVal size As Integer) As Integer
        Return _context.Request.InputStream.Read(buffer, 0, size)
    End Function

    Public Overrides Function ReadEntityBody(ByVal buffer As Byte(), ByVal offset As Integer, ByVal size As Integer) As Integer
        Return _context.Request.InputStream.Read(buffer, offset, size)
    End Function

    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        _context.Response.StatusCode = statusCode
        _context.Response.StatusDescription = statusDescription
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        Select Case index
            Case HeaderContentLength
                _context.Response.ContentLength64 = Long.Parse(value)
            Case HeaderContentType
                _context.Response.ContentType = value
            Case HeaderConnection, HeaderKeepAlive, HeaderTransferEncoding
                ' The listener manages the connection itself.
            Case Else
                _context.Response.AddHeader(GetKnownResponseHeaderName(index), value)
        End Select
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
        _context.Response.AddHeader(name, value)
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data As Byte(), ByVal length As Integer)
        _context.Response.OutputStream.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
        Using file As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read)
            file.Position = offset
            Dim buffer(65535) As Byte
            Dim remaining As Long = length
            Do While remaining > 0
                Dim read As Integer = file.Read(buffer, 0, CInt(Math.Min(buffer.Length, remaining)))
                If read <= 0 Then Exit Do
                _context.Response.OutputStream.Write(buffer, 0, read)
                remaining -= read
            Loop
        End Using
    End Sub

    Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
        _context.Response.OutputStream.Flush()
    End Sub

    Public Overrides Sub EndOfRequest()
        _context.Response.Close()
    End Sub

End Class
