' Serves the site the way Mono's xsp4 does (System.Web's ApplicationHost and HttpRuntime), over
' System.Net.HttpListener. Debian 12's xsp4.exe stops at its entry point: its XSPWebSource and
' workers name TLS types that Debian's Mono.Security no longer holds. Built into the site's bin/
' so that the site's application domain can load it. Arguments: address, port, site root.
Imports System.Net
Imports System.Web
Imports System.Web.Hosting

Module XspHost
    Sub Main(args As String())
        ' args(2) is the site root: GetFullPath makes it absolute and TrimEnd drops a trailing
        ' slash, so "/srv/site/" becomes "/srv/site". The array is indexed without checks, so
        ' fewer than three arguments throw IndexOutOfRangeException before anything listens.
        Dim root As String = IO.Path.GetFullPath(args(2)).TrimEnd("/"c)
        ' CreateApplicationHost makes an application domain with virtual path "/" and physical
        ' path root, builds a SiteHost inside it and returns a proxy to it, so every call on host
        ' runs in the site's domain, where HttpRuntime knows the application.
        Dim host As SiteHost = ApplicationHost.CreateApplicationHost(GetType(SiteHost), "/", root)
        host.Listen("http://" & args(0) & ":" & args(1) & "/")
    End Sub
End Module

''' <summary>
''' Deriving from MarshalByRefObject lets Main reach this object across the domain boundary through
''' a proxy rather than a copy, so Listen and the requests it queues all run in the site's domain.
''' </summary>
Public Class SiteHost
    Inherits MarshalByRefObject

    Public Sub Listen(prefix As String)
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("Listening on " & prefix & ", root " & HttpRuntime.AppDomainAppPath)
        Do
            ' GetContext blocks until the next request arrives, and the loop never ends or stops
            ' the listener. context is declared inside the loop, so each queued lambda captures
            ' its own request.
            Dim context As HttpListenerContext = listener.GetContext()
            ' Each request goes to the thread pool so a slow page does not hold up accepting the
            ' next one. The worker request is built inside the lambda, so the body copy in its
            ' constructor runs on the pool thread and not on the accept loop.
            Threading.ThreadPool.QueueUserWorkItem(Sub() HttpRuntime.ProcessRequest(New ListenerWorkerRequest(context)))
        Loop
    End Sub

    ''' <summary>
    ''' Returning Nothing gives the object an infinite remoting lease, so the proxy held by Main is
    ''' not disconnected while Listen is still running.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function
End Class

' One request of HttpListener, handed to HttpRuntime.
Public Class ListenerWorkerRequest
    Inherits HttpWorkerRequest

    ''' <summary>
    ''' The listener's request and response. Every override below reads from it or writes to it.
    ''' </summary>
    Private ReadOnly context As HttpListenerContext
    Private ReadOnly body As Byte()

    Public Sub New(context As HttpListenerContext)
        Me.context = context
        Dim buffer As New IO.MemoryStream()
        ' The input stream is drained to its end here, so GetPreloadedEntityBody can hand over the
        ' whole body and IsEntireEntityBodyIsPreloaded can answer True. A request without a body
        ' yields an empty array.
        context.Request.InputStream.CopyTo(buffer)
        body = buffer.ToArray()
    End Sub

    Public Overrides Function GetUriPath() As String
        Return context.Request.Url.AbsolutePath
    End Function

    Public Overrides Function GetQueryString() As String
        ' Url.Query keeps its leading "?": "?a=1&b=2" becomes "a=1&b=2", and an absent query stays
        ' "".
        Return context.Request.Url.Query.TrimStart("?"c)
    End Function

    Public Overrides Function GetRawUrl() As String
        Return context.Request.RawUrl
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return context.Request.HttpMethod
    End Function

    Public Overrides Function GetHttpVersion() As String
        ' ProtocolVersion is a Version such as 1.1, which gives "HTTP/1.1".
        Return "HTTP/" & context.Request.ProtocolVersion.ToString()
    End Function

    Public Overrides Function GetRemoteAddress() As String
        Return context.Request.RemoteEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetRemotePort() As Integer
        Return context.Request.RemoteEndPoint.Port
    End Function

    Public Overrides Function GetLocalAddress() As String
        Return context.Request.LocalEndPoint.Address.ToString()
    End Function

    Public Overrides Function GetLocalPort() As Integer
        Return context.Request.LocalEndPoint.Port
    End Function

    Public Overrides Function GetServerName() As String
        Return context.Request.Url.Host
    End Function

    ''' <summary>
    ''' GetPathInfo returns "", so no trailing path info is split off and the file path is the whole
    ''' URI path.
    ''' </summary>
    Public Overrides Function GetFilePath() As String
        Return GetUriPath()
    End Function

    Public Overrides Function GetFilePathTranslated() As String
        Return MapPath(GetUriPath())
    End Function

    Public Overrides Function GetPathInfo() As String
        Return ""
    End Function

    Public Overrides Function GetAppPath() As String
        Return HttpRuntime.AppDomainAppVirtualPath
    End Function

    Public Overrides Function GetAppPathTranslated() As String
        Return HttpRuntime.AppDomainAppPath
    End Function

    Public Overrides Function MapPath(virtualPath As String) As String
        ' Leading slashes are stripped so that Path.Combine does not treat the virtual path as
        ' rooted and drop the application path; "/img/a.png" under "/srv/site" gives
        ' "/srv/site/img/a.png". Backslashes become forward slashes.
        Return IO.Path.Combine(HttpRuntime.AppDomainAppPath, virtualPath.TrimStart("/"c).Replace("\"c, "/"c))
    End Function

    Public Overrides Function GetKnownRequestHeader(index As Integer) As String
        ' The index is turned into a header name by HttpWorkerRequest, and that name is looked up
        ' in the listener's headers; an absent header gives Nothing.
        Return context.Request.Headers(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeader(name As String) As String
        Return context.Request.Headers(name)
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim headers As New List(Of String())
        For Each name As String In context.Request.Headers.AllKeys
            ' Only headers that GetKnownRequestHeaderIndex does not recognise are listed, so each
            ' header reaches HttpRuntime by exactly one route: either by index or by this
            ' name/value pair.
            If GetKnownRequestHeaderIndex(name) < 0 Then headers.Add(New String() {name, context.Request.Headers(name)})
        Next
        Return headers.ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return body
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
        context.Response.StatusCode = statusCode
        context.Response.StatusDescription = statusDescription
    End Sub

    Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
        SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value)
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(name As String, value As String)
        Select Case name
            ' These four are not added here and are left to HttpListener, which produces them for
            ' the response it sends; Content-Type is set through the ContentType property and
            ' every other header is added as given.
            Case "Content-Length", "Transfer-Encoding", "Connection", "Keep-Alive"
            Case "Content-Type"
                context.Response.ContentType = value
            Case Else
                context.Response.AddHeader(name, value)
        End Select
    End Sub

    Public Overrides Sub SendResponseFromMemory(data As Byte(), length As Integer)
        ' FlushResponse does nothing, so output goes straight into the listener's stream and is
        ' completed only by Close in EndOfRequest.
        context.Response.OutputStream.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(filename As String, offset As Long, length As Long)
        Using file As IO.FileStream = IO.File.OpenRead(filename)
            ' The buffer holds exactly length bytes, so one range is sent as a single block. CInt
            ' throws OverflowException for a length above Integer.MaxValue.
            Dim data(CInt(length) - 1) As Byte
            file.Seek(offset, IO.SeekOrigin.Begin)
            file.Read(data, 0, data.Length)
            SendResponseFromMemory(data, data.Length)
        End Using
    End Sub

    Public Overrides Sub SendResponseFromFile(handle As IntPtr, offset As Long, length As Long)
        ' Only the file-name overload serves files; a handle always raises NotSupportedException.
        Throw New NotSupportedException()
    End Sub

    Public Overrides Sub FlushResponse(finalFlush As Boolean)
    End Sub

    Public Overrides Sub EndOfRequest()
        ' HttpRuntime calls this once it has finished the request; closing the response sends what
        ' was written and ends the response to the client.
        context.Response.Close()
    End Sub
End Class
