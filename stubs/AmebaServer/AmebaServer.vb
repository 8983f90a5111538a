' Stand-in for Ameba's blog service (blog.ameba.jp's management pages and the spam URL page on
' ameblo.jp), which can't be had here. An HttpListener on a port of this machine, reached by the
' program through the proxy setting (http_proxy=http://127.0.0.1:PORT): it routes on the Host
' header and the path. Its account, trackbacks, comments and spam URL lines come from a data
' file, one record a line, fields separated by tabs:
'   account   ID  password
'   trackback entry_id  blog_name  title  url
'   comment   entry_id  name  title  url  text
'   spamurl   pattern
' It keeps them in memory, really deletes, and prints a line for each deletion.
Public Class AmebaServer
    Private Const BLOG As String = "blog.ameba.jp"
    Private mID As String = ""
    Private mPassword As String = ""
    Public ReadOnly Trackbacks As New List(Of String())
    Public ReadOnly Comments As New List(Of String())
    Public ReadOnly SpamURLs As New List(Of String)
    Private ReadOnly mSessions As New HashSet(Of String)
    Private ReadOnly mListener As New HttpListener

    Public Sub New(ByVal dataFile As String)
        For Each line As String In IO.File.ReadAllLines(dataFile, Text.Encoding.UTF8)
            Dim fields() As String = line.Split(ControlChars.Tab)
            Select Case fields(0)
                Case "account"
                    mID = fields(1)
                    mPassword = fields(2)
                Case "trackback"
                    Trackbacks.Add(fields.Skip(1).ToArray())
                Case "comment"
                    Comments.Add(fields.Skip(1).ToArray())
                Case "spamurl"
                    SpamURLs.Add(fields(1))
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Listens on a free port and returns it.
    ''' </summary>
    Public Function Start() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' Mono takes proxy-form requests for other hosts only with a wildcard prefix.
        mListener.Prefixes.Add("http://*:" & port & "/")
        mListener.Start()
        Dim worker As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
        Return port
    End Function

    Public Sub [Stop]()
        mListener.Close()
    End Sub

    Private Sub Serve()
        Do While mListener.IsListening
            Dim context As HttpListenerContext
            Try
                context = mListener.GetContext()
            Catch ex As Exception
                Exit Do ' closed by Stop
            End Try
            Try
                SyncLock Me
                    Answer(context.Request, context.Response)
                End SyncLock
            Catch ex As Exception
                Console.Error.WriteLine(ex)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal request As HttpListenerRequest, ByVal response As HttpListenerResponse)
        Dim host As String = request.Headers("Host").Split(":"c)(0)
        Dim path As String = request.Url.AbsolutePath
        Dim form As Specialized.NameValueCollection = ReadForm(request)
        Dim session As Cookie = request.Cookies("session")
        Dim signedIn As Boolean = session IsNot Nothing AndAlso mSessions.Contains(session.Value)
        If host = "ameblo.jp" And path = "/ameblotbspameraser/" Then
            Dim lines As String = ""
            If SpamURLs.Count > 0 Then
                lines = "<PRE id=SPAMURL>" & Escape(String.Join(vbLf, SpamURLs)) & vbLf & "</PRE>"
            End If
            Page(response, "SPAM URL", "<P>SPAM 認定 URL</P>" & lines)
        ElseIf host <> BLOG Then
            response.StatusCode = 404
        ElseIf path = "/ucs/login.do" Then
            If request.HttpMethod = "POST" AndAlso form("user_name") = mID AndAlso form("password") = mPassword Then
                Dim token As String = Guid.NewGuid().ToString("N")
                mSessions.Add(token)
                response.AppendHeader("Set-Cookie", "session=" & token & "; path=/")
                Redirect(response, "/ucs/srvmenu.do")
            Else
                Redirect(response, "/ucs/timeoutlogin.do")
            End If
        ElseIf path = "/ucs/timeoutlogin.do" Then
            Page(response, "ログイン", "<SPAN class=error>アメーバIDまたはパスワードが違います。</SPAN>")
        ElseIf path = "/ucs/logout.do" Then
            If signedIn Then mSessions.Remove(session.Value)
            Page(response, "ログアウト", "<P>ログアウトしました。</P>")
        ElseIf Not signedIn Then
            Page(response, "ログイン", "<FORM name=srvLoginForm method=post action=""/ucs/login.do"">" &
                 "<INPUT type=text name=user_name><INPUT type=password name=password>" &
                 "<INPUT type=submit value=ログイン></FORM>")
        ElseIf path = "/ucs/srvmenu.do" Then
            Page(response, "管理トップ", "<A href=""/ucs/trackback/trackbacklist.do"">トラックバック管理</A>")
        ElseIf path = "/ucs/trackback/trackbacklist.do" Then
            List(response, "trackback", Trackbacks, {"blog_name", "title", "url"})
        ElseIf path = "/ucs/trackback/trackbackconfirm.do" Then
            Confirm(response, form, "trackback", Trackbacks)
        ElseIf path = "/ucs/comment/commentlist.do" Then
            List(response, "comment", Comments, {"name", "title", "url", "text"})
        ElseIf path = "/ucs/comment/commentconfirm.do" Then
            Confirm(response, form, "comment", Comments)
        Else
            response.StatusCode = 404
        End If
    End Sub

    ''' <summary>
    ''' The list: per record, hidden entry_id and fields, then a del_index checkbox naming it.
    ''' </summary>
    Private Sub List(ByVal response As HttpListenerResponse, ByVal kind As String, ByVal records As List(Of String()), ByVal fields() As String)
        Dim html As New Text.StringBuilder
        html.Append(ListForm(kind))
        html.Append("<INPUT type=hidden name=proc value="""">")
        For Each record As String() In records
            html.Append("<DIV>" & Hidden("entry_id", record(0)))
            For i As Integer = 0 To fields.Length - 1
                html.Append(Hidden(kind & "_" & fields(i), record(i + 1)))
            Next
            html.Append("<INPUT type=checkbox name=del_index value=""" & Escape(record(0)) & """>" & Escape(String.Join(" / ", record.Skip(1))) & "</DIV>")
        Next
        Page(response, kind & " list", html.Append("</FORM>").ToString())
    End Sub

    ''' <summary>
    ''' proc=spam_delete deletes the chosen records and redirects to the list; any other post (the
    ''' list's, with proc=spam_confirm or as the page gave it) shows them in a form that posts them
    ''' back for deletion.
    ''' </summary>
    Private Sub Confirm(ByVal response As HttpListenerResponse, ByVal form As Specialized.NameValueCollection, ByVal kind As String, ByVal records As List(Of String()))
        Dim chosen() As String = If(form.GetValues("del_index"), New String() {})
        If form("proc") <> "spam_delete" Then
            Dim html As String = ListForm(kind) & Hidden("proc", "spam_delete")
            For Each id As String In chosen
                html &= Hidden("del_index", id) & "<P>" & Escape(id) & "</P>"
            Next
            Page(response, "削除確認", html & "<INPUT type=submit value=削除></FORM>")
        Else
            For Each record As String() In records.FindAll(Function(r) chosen.Contains(r(0)))
                records.Remove(record)
                Console.WriteLine("deleted " & kind & " " & String.Join(" | ", record))
            Next
            Redirect(response, "/ucs/" & kind & "/" & kind & "list.do?deleted=" & chosen.Length)
        End If
    End Sub

    Private Shared Function ReadForm(ByVal request As HttpListenerRequest) As Specialized.NameValueCollection
        Using reader As New IO.StreamReader(request.InputStream, Text.Encoding.UTF8)
            Return Web.HttpUtility.ParseQueryString(reader.ReadToEnd(), Text.Encoding.UTF8)
        End Using
    End Function

    ''' <summary>The list's and the confirm page's form: both post to the confirm step.</summary>
    Private Shared Function ListForm(ByVal kind As String) As String
        Return "<FORM name=" & kind & "ListForm method=post action=""/ucs/" & kind & "/" & kind & "confirm.do"">"
    End Function

    Private Shared Function Hidden(ByVal name As String, ByVal value As String) As String
        Return "<INPUT type=hidden name=" & name & " value=""" & Escape(value) & """>"
    End Function

    Private Shared Function Escape(ByVal text As String) As String
        Return Web.HttpUtility.HtmlEncode(text)
    End Function

    Private Shared Sub Redirect(ByVal response As HttpListenerResponse, ByVal path As String)
        response.StatusCode = 302
        response.AppendHeader("Location", "http://" & BLOG & path)
    End Sub

    Private Shared Sub Page(ByVal response As HttpListenerResponse, ByVal title As String, ByVal body As String)
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes("<HTML><HEAD><META charset=utf-8><TITLE>" & title & "</TITLE></HEAD><BODY>" & body & "</BODY></HTML>")
        response.ContentType = "text/html; charset=utf-8"
        response.ContentLength64 = bytes.Length
        response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub
End Class

Module Program
    ''' <summary>
    ''' AmebaServer DATAFILE: serves until stopped, after printing the proxy setting.
    ''' </summary>
    Sub Main(ByVal args() As String)
        Dim server As New AmebaServer(args(0))
        Dim port As Integer = server.Start()
        Console.WriteLine("http_proxy=http://127.0.0.1:" & port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
