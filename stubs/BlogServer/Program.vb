' Stand-in for the seven blog services the program posts to (FC2, DTI, goo, seesaa, JUGEM,
' ココログ, ウェブリブログ): one local XML-RPC server with the metaWeblog / blogger methods the
' program calls. Posts and media are kept in memory until the process is killed.
'
'   mono BlogServer.exe PORT blogid:user:password [blogid:user:password ...]
'
'   POST /xmlrpc            XML-RPC endpoint shared by the services
'   POST /{blogid}/xmlrpc   the same endpoint for one blog (JUGEM); unknown blogid -> HTTP 404
'   GET  /media/{n}/{name}  bytes sent by metaWeblog.newMediaObject
' Other paths and methods get HTTP 404. Errors in a call (unknown method, malformed request,
' wrong login, unknown blog or post) are fault replies with HTTP 200.

Module Program
    Private Class Account
        Public BlogId As String
        Public User As String
        Public Password As String
    End Class

    Private Class Post
        Public Id As Integer
        Public BlogId As String
        Public Title As String
        Public Description As String
        Public DateCreated As Date
        Public Link As String
    End Class

    Private Class Media
        Public Id As Integer
        Public Name As String
        Public Type As String
        Public Bits As Byte()
    End Class

    Private Const ParseError As Integer = -32700
    Private Const UnknownMethod As Integer = -32601
    Private Const BadParams As Integer = -32602
    Private Const BadLogin As Integer = 403
    Private Const NotFound As Integer = 404

    Private ReadOnly accounts As New List(Of Account)
    Private ReadOnly posts As New List(Of Post)
    Private ReadOnly mediaItems As New List(Of Media)
    Private lastPostId As Integer
    Private baseUrl As String

    Function Main(args As String()) As Integer
        Dim port As Integer
        If args.Length < 2 OrElse Not Integer.TryParse(args(0), port) OrElse port < 1 OrElse port > 65535 Then
            Return Usage()
        End If
        For Each arg As String In args.Skip(1)
            Dim parts As String() = arg.Split(New Char() {":"c}, 3)
            If parts.Length <> 3 OrElse parts(0) = "" Then Return Usage()
            accounts.Add(New Account With {.BlogId = parts(0), .User = parts(1), .Password = parts(2)})
        Next

        baseUrl = "http://127.0.0.1:" & port & "/"
        Dim listener As New HttpListener()
        listener.Prefixes.Add(baseUrl)
        listener.Start()
        Console.WriteLine("listening on " & baseUrl)
        Console.Out.Flush()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Handle(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                Try
                    Reply(context, 500, "text/plain", Encoding.UTF8.GetBytes(ex.Message))
                Catch
                End Try
            End Try
        Loop
    End Function

    Private Function Usage() As Integer
        Console.Error.WriteLine("usage: BlogServer.exe PORT blogid:user:password [blogid:user:password ...]")
        Return 2
    End Function

    Private Sub Handle(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim path As String = request.RawUrl
        If path.Contains("?") Then path = path.Substring(0, path.IndexOf("?"c))
        If path.StartsWith("/") Then path = path.Substring(1)
        Dim segments As String() = path.Split("/"c).Select(Function(s) Uri.UnescapeDataString(s)).ToArray()

        If request.HttpMethod = "GET" AndAlso segments.Length = 3 AndAlso segments(0) = "media" Then
            Dim item As Media = mediaItems.Find(Function(m) m.Id.ToString() = segments(1) AndAlso m.Name = segments(2))
            If item IsNot Nothing Then
                Reply(context, 200, If(String.IsNullOrEmpty(item.Type), "application/octet-stream", item.Type), item.Bits)
                Return
            End If
        ElseIf request.HttpMethod = "POST" AndAlso segments(segments.Length - 1) = "xmlrpc" AndAlso segments.Length <= 2 Then
            If segments.Length = 1 OrElse accounts.Exists(Function(a) a.BlogId = segments(0)) Then
                Dim body As String
                Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
                    body = reader.ReadToEnd()
                End Using
                Reply(context, 200, "text/xml; charset=utf-8", New UTF8Encoding(False).GetBytes(Respond(body)))
                Return
            End If
        End If
        Reply(context, 404, "text/plain", Encoding.UTF8.GetBytes("Not Found"))
    End Sub

    Private Sub Reply(context As HttpListenerContext, status As Integer, contentType As String, bytes As Byte())
        Dim response As HttpListenerResponse = context.Response
        response.StatusCode = status
        response.ContentType = contentType
        response.ContentLength64 = bytes.Length
        response.OutputStream.Write(bytes, 0, bytes.Length)
        response.Close()
    End Sub

    ''' <summary>The methodResponse document answering one methodCall document.</summary>
    Private Function Respond(body As String) As String
        Dim methodName As String = Nothing
        Dim args As Object()
        Try
            args = XmlRpcSerializer.ParseMethodCall(body, methodName)
        Catch ex As Exception
            Return XmlRpcSerializer.BuildFault(ParseError, "malformed request: " & ex.Message)
        End Try
        Try
            Return XmlRpcSerializer.BuildResponse(Dispatch(methodName, args))
        Catch ex As XmlRpcFaultException
            Return XmlRpcSerializer.BuildFault(ex.FaultCode, ex.FaultString)
        Catch ex As Exception
            Return XmlRpcSerializer.BuildFault(BadParams, "invalid parameters for " & methodName & ": " & ex.Message)
        End Try
    End Function

    Private Function Dispatch(methodName As String, args As Object()) As Object
        Select Case methodName
            Case "metaWeblog.getRecentPosts"
                NeedArgs(args, 4)
                Dim blogId As String = Login(args(0), args(1), args(2))
                Dim count As Integer = CInt(args(3))
                Return posts.Where(Function(p) p.BlogId = blogId) _
                    .OrderByDescending(Function(p) p.DateCreated).ThenByDescending(Function(p) p.Id) _
                    .Take(Math.Max(count, 0)).Select(Function(p) PostStruct(p)).ToArray()

            Case "metaWeblog.newPost"
                ' In the metaWeblog API, newPost takes a fifth publish flag that can save a draft;
                ' this stub reads only four arguments, so every post is listed by getRecentPosts
                ' regardless of that flag.
                NeedArgs(args, 4)
                Dim blogId As String = Login(args(0), args(1), args(2))
                Dim content As XmlRpcStruct = CType(args(3), XmlRpcStruct)
                lastPostId += 1
                Dim p As New Post With {.Id = lastPostId, .BlogId = blogId,
                    .Title = CStr(content("title")), .Description = CStr(content("description")),
                    .DateCreated = If(TypeOf content("dateCreated") Is Date, CDate(content("dateCreated")), Now),
                    .Link = baseUrl & Uri.EscapeDataString(blogId) & "/" & lastPostId}
                posts.Add(p)
                Return p.Id.ToString()

            Case "metaWeblog.newMediaObject"
                NeedArgs(args, 4)
                Login(args(0), args(1), args(2))
                Dim file As XmlRpcStruct = CType(args(3), XmlRpcStruct)
                If Not TypeOf file("bits") Is Byte() Then Throw New XmlRpcFaultException(BadParams, "bits (base64) is missing")
                Dim item As New Media With {.Id = mediaItems.Count + 1, .Name = CStr(file("name")),
                    .Type = CStr(file("type")), .Bits = CType(file("bits"), Byte())}
                mediaItems.Add(item)
                Dim result As New XmlRpcStruct()
                result("url") = baseUrl & "media/" & item.Id & "/" & Uri.EscapeDataString(item.Name)
                Return result

            Case "blogger.deletePost"
                NeedArgs(args, 4)
                ' In the Blogger API, deletePost takes appkey, postid, username, password and
                ' publish; this stub ignores appkey and publish and checks the login against every
                ' account rather than one blog.
                Dim postId As String = CStr(args(1))
                Dim blogIds As List(Of String) = accounts _
                    .Where(Function(a) a.User = CStr(args(2)) AndAlso a.Password = CStr(args(3))) _
                    .Select(Function(a) a.BlogId).ToList()
                If blogIds.Count = 0 Then Throw New XmlRpcFaultException(BadLogin, "wrong user name or password")
                Dim p As Post = posts.Find(Function(x) x.Id.ToString() = postId AndAlso blogIds.Contains(x.BlogId))
                If p Is Nothing Then Throw New XmlRpcFaultException(NotFound, "unknown post: " & postId)
                posts.Remove(p)
                Return True
        End Select
        Throw New XmlRpcFaultException(UnknownMethod, "unknown method: " & methodName)
    End Function

    Private Sub NeedArgs(args As Object(), count As Integer)
        If args.Length < count Then Throw New XmlRpcFaultException(BadParams, "expected " & count & " parameters, got " & args.Length)
    End Sub

    ''' <summary>The blog id, when some account has that blog id, user and password; a fault otherwise.</summary>
    Private Function Login(blogId As Object, user As Object, password As Object) As String
        Dim id As String = CStr(blogId)
        If Not accounts.Exists(Function(a) a.BlogId = id) Then Throw New XmlRpcFaultException(NotFound, "unknown blog: " & id)
        If Not accounts.Exists(Function(a) a.BlogId = id AndAlso a.User = CStr(user) AndAlso a.Password = CStr(password)) Then
            Throw New XmlRpcFaultException(BadLogin, "wrong user name or password")
        End If
        Return id
    End Function

    Private Function PostStruct(p As Post) As XmlRpcStruct
        Dim s As New XmlRpcStruct()
        s("postid") = p.Id.ToString()
        s("dateCreated") = p.DateCreated
        s("title") = p.Title
        ' A post with an empty body comes back without a description member, as some services send it.
        If p.Description <> "" Then s("description") = p.Description
        s("link") = p.Link
        Return s
    End Function
End Module
