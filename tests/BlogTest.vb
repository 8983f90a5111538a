<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens FormMain against the blog stand-in on a free port, with the data and saved settings that
''' a test gives, and closes both afterwards.
''' </summary>
Friend Class BlogSession
    Implements IDisposable

    ''' <summary>
    ''' SettingsTest reads FormMain's stored values back under these same names.
    ''' </summary>
    Public Const APP As String = "SampleAuthor"
    Public Const SECTION As String = "AmebloTBSpamEraser"
    Public ReadOnly Server As AmebaServer.AmebaServer
    Public ReadOnly Form As FormMain

    ''' <summary>
    ''' Settings are name/value pairs: "BlogTitle", "spam" saves spam under BlogTitle, and an odd
    ''' count fails on settings(i + 1).
    ''' </summary>
    Public Sub New(ByVal data As String, ParamArray settings() As String)
        Dim dataFile As String = IO.Path.GetTempFileName()
        ' Each | becomes a tab, the server's field separator, so test data cannot hold a literal
        ' |.
        IO.File.WriteAllText(dataFile, data.Replace("|", vbTab))
        Server = New AmebaServer.AmebaServer(dataFile)
        IO.File.Delete(dataFile)
        ' Requests using the default proxy reach the server on its free port, which routes on the
        ' Host header.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", Server.Start())
        For i As Integer = 0 To settings.Length - 1 Step 2
            SaveSetting(APP, SECTION, settings(i), settings(i + 1))
        Next
        ' Settings are saved first so the opening form loads them; the ID and password typed next
        ' match the account line.
        Form = New FormMain
        Form.Show()
        Form.TextAmebloID.Text = "me"
        Form.TextPassword.Text = "pw"
    End Sub

    ''' <summary>
    ''' Pages load through BeginInvoke on the UI thread, so polling must pump messages with
    ''' DoEvents; after 30 seconds the assertion fails showing the log.
    ''' </summary>
    Public Sub WaitForLog(ByVal text As String)
        Dim limit As Date = Now.AddSeconds(30)
        Do Until Form.TextLog.Text.Contains(text)
            Assert.True(Now < limit, "not logged: " & text & vbLf & Form.TextLog.Text)
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Records 1 and 3 left give "1,3"; none gives an empty string.
    ''' </summary>
    Public Function Ids(ByVal records As List(Of String())) As String
        Return String.Join(",", records.Select(Function(r) r(0)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Server.Stop()
        DeleteSetting(APP, SECTION)
    End Sub
End Class

Public Class BlogTest
    Private Const ACCOUNT As String = "account|me|pw" & vbLf

    <Fact>
    Public Sub DeleteRunRemovesMatchedAndDetectedSpamAndLearnsSenders()
        ' SpamBlog? matches SpamBlog7 but not SpamBlog, so 3 stays; with detection on, the
        ' repeated trackbacks and comments and 8, whose name equals its title, are expected to go,
        ' while 16 with an empty name stays.
        Using blog As New BlogSession(ACCOUNT &
                "trackback|1|友人のブログ|旅行記|http://ameblo.jp/friend/entry-1.html" & vbLf &
                "trackback|2|SpamBlog7|お知らせ|http://a.example/x" & vbLf &
                "trackback|3|SpamBlog|お知らせ|http://a2.example/x" & vbLf &
                "trackback|4|普通|特価セール中|http://b.example/y" & vbLf &
                "trackback|5|repeat|同じ記事|http://r.example/p/1" & vbLf &
                "trackback|6|repeat|同じ記事|http://r.example/p/1" & vbLf &
                "trackback|7|repeat|同じ記事|http://r.example/p/1" & vbLf &
                "trackback|8|selfname|selfname|http://s.example/q" & vbLf &
                "comment|11|friend|hi|http://ameblo.jp/friend/|nice photo" & vbLf &
                "comment|12|x|y|http://c.example/z|buy pills now" & vbLf &
                "comment|16||thanks|http://e.example/|good post" & vbLf &
                "comment|13|bot|again|http://d.example/c/1|same text" & vbLf &
                "comment|14|bot|again|http://d.example/c/1|same text" & vbLf &
                "comment|15|bot|again|http://d.example/c/1|same text" & vbLf,
                "BlogTitle", "SpamBlog?", "ArticleTitle", "*セール*", "CommentText", "*pills*", "SPAMDetection", "1")
            blog.Form.CommandDelete.PerformClick()
            ' The run goes on asynchronously; the button is off right after the click and back
            ' only at the end.
            Assert.False(blog.Form.CommandDelete.Enabled)
            blog.WaitForLog("削除処理が完了しました。")
            Assert.Equal("1,3", blog.Ids(blog.Server.Trackbacks))
            Assert.Equal("11,16", blog.Ids(blog.Server.Comments))
            ' CRLFs on both sides require a whole learned line; a repeated URL comes back with its
            ' last segment as *.
            Assert.Contains(vbCrLf & "repeat" & vbCrLf, blog.Form.TextBlogTitle.Text)
            Assert.Contains(vbCrLf & "selfname" & vbCrLf, blog.Form.TextBlogTitle.Text)
            Assert.Contains("http://r.example/p/*" & vbCrLf, blog.Form.TextBlogURL.Text)
            Assert.Contains("http://d.example/c/*" & vbCrLf, blog.Form.TextBlogURL.Text)
            Assert.True(blog.Form.CommandDelete.Enabled And blog.Form.CommandGetSPAMURL.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordLogsTheReasonAndDeletesNothing()
        Using blog As New BlogSession(ACCOUNT & "trackback|1|spam|t|http://a.example/x" & vbLf, "BlogTitle", "spam")
            blog.Form.TextPassword.Text = "wrong"
            blog.Form.CommandDelete.PerformClick()
            ' A failed login is redirected to the page holding the error text, logged after the
            ' form's own message.
            blog.WaitForLog("ログインでエラーが発生しました。:アメーバIDまたはパスワードが違います。")
            Assert.Equal("1", blog.Ids(blog.Server.Trackbacks))
        End Using
    End Sub

    <Fact>
    Public Sub GetSpamURLAddsNewPatternsOnceAndReportsAMissingList()
        Using blog As New BlogSession(ACCOUNT & "spamurl|http://known.example/*" & vbLf &
                "spamurl|http://new1.example/*" & vbLf & "spamurl|http://new2.example/*" & vbLf,
                "BlogURL", "http://known.example/*")
            Dim expected As String = "http://known.example/*" & vbCrLf & "http://new1.example/*" & vbCrLf & "http://new2.example/*" & vbCrLf
            ' Matching lists after both runs show known patterns are not added twice; clearing the
            ' log stops the first run's message ending the wait.
            For run As Integer = 1 To 2
                blog.Form.TextLog.Text = ""
                blog.Form.CommandGetSPAMURL.PerformClick()
                blog.WaitForLog("SPAM URL のダウンロードを完了しました。")
                Assert.Equal(expected, blog.Form.TextBlogURL.Text)
            Next
            ' Without patterns the page has no SPAMURL block and the list stays unchanged.
            blog.Server.SpamURLs.Clear()
            blog.Form.CommandGetSPAMURL.PerformClick()
            blog.WaitForLog("SPAM URL が見つかりませんでした。")
            Assert.Equal(expected, blog.Form.TextBlogURL.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AutomaticMonitoringStartsADeleteRunByItself()
        Using blog As New BlogSession(ACCOUNT & "trackback|1|spam|t|http://a.example/x" & vbLf,
                "BlogTitle", "spam", "CheckAuto", "1", "Interval", "15")
            ' A 10 ms tick starts the run at once instead of after the saved interval.
            blog.Form.CheckTimer.Interval = 10
            blog.WaitForLog("削除処理が完了しました。")
            Assert.Equal("", blog.Ids(blog.Server.Trackbacks))
            Assert.Equal("自動監視終了", blog.Form.CommandTimerStart.Text)
        End Using
    End Sub
End Class
