' Drives an embedded web browser through the blog service's management pages to find and delete
' spam trackbacks and comments, and also downloads a shared list of spam URL patterns. A run
' starts from a button or the periodic timer and sets mState. It then advances one page at a time
' in WebBrowser1_DocumentCompleted, which dispatches on the loaded address to login, list,
' confirmation and download handlers that submit forms or navigate onward. Entries are matched
' against four wildcard pattern lists, each held both as a multi-line text box and as a Collection
' rebuilt from it, and flagged senders are fed back into those lists. DownloadComplete returns the
' form to idle, settings are loaded at start, and they are saved on close.
Option Strict Off
Option Explicit On
Friend Class FormMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Application and section names under which GetSetting and SaveSetting keep every persisted
    ''' setting; changing either makes previously saved values unreachable.
    ''' </summary>
    Private Const APP_VENDOR As String = "SampleAuthor"
    Private Const AMEBLO_TBSE As String = "AmebloTBSpamEraser"
    Private Const SPAM_DOWNLOAD_URL As String = "http://ameblo.jp/ameblotbspameraser/"
    ''' <summary>
    ''' Marker text searched for in the downloaded page; the URL list is read from the text after
    ''' the next '&gt;' that follows it.
    ''' </summary>
    Private Const SPAM_URL_START As String = "SPAMURL"
    ''' <summary>
    ''' Sixteen-character alphabet that EncryptPassword and DecryptPassword use as nibble digits: a
    ''' value 0-15 maps to the character at that position plus one. Both functions must use the same
    ''' string, or stored passwords no longer decode.
    ''' </summary>
    Private Const CRYPTKEY As String = "4B891F2D06ACE375"
    ''' <summary>
    ''' Pattern lists compiled by TextToCol from the four filter text boxes. Each is rebuilt on its
    ''' box's Validating event and extended directly by AddIfNotExist, so box and collection stay in
    ''' step.
    ''' </summary>
    Private mcolBlogTitle As Collection
    Private mcolBlogURL As Collection
    Private mcolArticleTitle As Collection
    Private mcolCommentText As Collection
    ''' <summary>
    ''' Timer ticks since the last delete run and since the last spam-list download, compared
    ''' against the two interval boxes in CheckTimer_Tick.
    ''' </summary>
    Private miMinutes As Integer
    Private miMinutesSpamList As Integer
    ''' <summary>
    ''' Entries seen on the current list page, newest first, one per line. Each CheckTrackback or
    ''' CheckComment pass resets them; they serve both for duplicate detection and for the optional
    ''' log dump.
    ''' </summary>
    Private mstrTrackbackList As String
    Private mstrCommentList As String
    ''' <summary>
    ''' What the browser is currently doing; any value other than DLST_IDLE makes both command
    ''' handlers and the timer skip starting a new run.
    ''' </summary>
    Enum DL_STATE
        DLST_IDLE
        DLST_DELETE
        DLST_SPAMLIST
    End Enum
    Private mState As DL_STATE
    ''' <summary>
    ''' Number of pages completed in the current run; reset by each command and capped at 30 in
    ''' DocumentCompleted, so a run that keeps loading pages is halted.
    ''' </summary>
    Private mcDownload As Integer

    ''' <summary>
    ''' Enabling auto delete puts 60 in an empty interval box. Disabling it stops the running timer
    ''' only when auto download is also off, by toggling through CommandTimerStart_Click, so the
    ''' timer keeps running while either feature still needs it.
    ''' </summary>
    Private Sub CheckAuto_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckAuto.CheckStateChanged
        If CheckAuto.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextInterval.Enabled = True
            If TextInterval.Text = "" Then
                TextInterval.Text = "60"
            End If
        Else
            TextInterval.Enabled = False
            If CheckTimer.Enabled And (CheckAutoDownload.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
                CommandTimerStart_Click(CommandTimerStart, New System.EventArgs())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of CheckAuto_CheckStateChanged for the spam-list download interval; the timer is
    ''' stopped only when auto delete is off too.
    ''' </summary>
    Private Sub CheckAutoDownload_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAutoDownload.CheckedChanged
        If CheckAutoDownload.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextAutoDownload.Enabled = True
            If TextAutoDownload.Text = "" Then
                TextAutoDownload.Text = "60"
            End If
        Else
            TextAutoDownload.Enabled = False
            If CheckTimer.Enabled And (CheckAuto.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
                CommandTimerStart_Click(CommandTimerStart, New System.EventArgs())
            End If
        End If
    End Sub

    Private Sub CheckTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTimer.Tick
        Dim iMinutes As Integer
        miMinutes = miMinutes + 1
        miMinutesSpamList = miMinutesSpamList + 1
        ' Prefixing "0" lets an empty box parse as 0 and leaves a number unchanged, e.g. "60"
        ' becomes "060", which converts to 60.
        iMinutes = CInt("0" + TextInterval.Text)
        ' A delete run takes priority because the download check sits in the Else branch: on a
        ' tick that starts a delete, the download waits for a later tick while miMinutesSpamList
        ' keeps counting. Both checks require the idle state, so a tick during a running job only
        ' advances the counters.
        If (miMinutes >= iMinutes) And (mState = DL_STATE.DLST_IDLE) And (CheckAuto.CheckState = System.Windows.Forms.CheckState.Checked) Then
            miMinutes = 0
            CommandDelete_Click(CommandDelete, New System.EventArgs())
        Else
            If (miMinutesSpamList >= CInt("0" + TextAutoDownload.Text)) And (mState = DL_STATE.DLST_IDLE) And (CheckAutoDownload.CheckState = System.Windows.Forms.CheckState.Checked) Then
                miMinutesSpamList = 0
                CommandGetSPAMURL_Click(CommandGetSPAMURL, New System.EventArgs())
            End If
        End If
    End Sub

    Private Sub CommandDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDelete.Click
        ' Ignored while any run is active, so a timer tick or a second click cannot start a second
        ' navigation sequence.
        If mState <> DL_STATE.DLST_IDLE Then
            Exit Sub
        End If
        mState = DL_STATE.DLST_DELETE
        CommandDelete.Enabled = False
        CommandGetSPAMURL.Enabled = False
        ' The page counter restarts per run; see the limit check in WebBrowser1_DocumentCompleted.
        mcDownload = 0
        WriteLog("削除処理を開始しました。")
        ' Lets the log text box repaint before the navigation begins.
        Application.DoEvents()
        ' Only starts the sequence; every later step happens in WebBrowser1_DocumentCompleted as
        ' pages finish loading.
        WebBrowser1.Navigate(New System.Uri("http://blog.ameba.jp/ucs/trackback/trackbacklist.do"))
    End Sub

    Private Sub CommandGetSPAMURL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandGetSPAMURL.Click
        If mState <> DL_STATE.DLST_IDLE Then
            Exit Sub
        End If
        mState = DL_STATE.DLST_SPAMLIST
        CommandDelete.Enabled = False
        CommandGetSPAMURL.Enabled = False
        mcDownload = 0
        WriteLog("SPAM URL のダウンロードを開始しました。")
        Application.DoEvents()
        ' Completion is handled by the SPAM_DOWNLOAD_URL branch of WebBrowser1_DocumentCompleted,
        ' which reads the list and returns to idle.
        WebBrowser1.Navigate(New System.Uri(SPAM_DOWNLOAD_URL))
    End Sub

    Private Sub CommandTimerStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandTimerStart.Click
        ' Toggles the timer. Starting it resets only the delete counter, so the download counter
        ' keeps the ticks it already has.
        If Not CheckTimer.Enabled Then
            WriteLog("自動監視を開始します。")
            miMinutes = 0
            CheckTimer.Enabled = True
            CommandTimerStart.Text = "自動監視終了"
        Else
            WriteLog("自動監視を終了します。")
            CheckTimer.Enabled = False
            CommandTimerStart.Text = "自動監視開始"
        End If
    End Sub

    Private Sub FormMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Check states are stored as their numeric values, and the default "0" means unchecked.
        ' The saved ID and password are read back only when the save option itself was saved as
        ' checked.
        CheckSaveIDPass.CheckState = CShort(GetSetting(APP_VENDOR, AMEBLO_TBSE, "SaveIDPass", "0"))
        If CheckSaveIDPass.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextAmebloID.Text = GetSetting(APP_VENDOR, AMEBLO_TBSE, "AmebloID", "")
            TextPassword.Text = DecryptPassword(GetSetting(APP_VENDOR, AMEBLO_TBSE, "Password", ""))
        End If
        CheckAuto.CheckState = CShort(GetSetting(APP_VENDOR, AMEBLO_TBSE, "CheckAuto", "0"))
        TextInterval.Text = GetSetting(APP_VENDOR, AMEBLO_TBSE, "Interval", "60")
        CheckAutoDownload.CheckState = CShort(GetSetting(APP_VENDOR, AMEBLO_TBSE, "CheckAutoDownload", "0"))
        TextAutoDownload.Text = GetSetting(APP_VENDOR, AMEBLO_TBSE, "IntervalDownload", "60")
        CheckSpamDetection.CheckState = CShort(GetSetting(APP_VENDOR, AMEBLO_TBSE, "SPAMDetection", "0"))

        TextBlogTitle.Text = GetSetting(APP_VENDOR, AMEBLO_TBSE, "BlogTitle", "")
        TextBlogURL.Text = GetSetting(APP_VENDOR, AMEBLO_TBSE, "BlogURL", "")
        TextArticleTitle.Text = GetSetting(APP_VENDOR, AMEBLO_TBSE, "ArticleTitle", "")
        TextCommentText.Text = GetSetting(APP_VENDOR, AMEBLO_TBSE, "CommentText", "")

        ' Stored as the text of a Boolean and converted back implicitly under Option Strict Off.
        CheckLogList.Checked = GetSetting(APP_VENDOR, AMEBLO_TBSE, "LogList", "False")

        ' The pattern collections must be built here because Validating only fires after the user
        ' edits a box.
        mcolBlogTitle = TextToCol(TextBlogTitle.Text)
        mcolBlogURL = TextToCol(TextBlogURL.Text)
        mcolArticleTitle = TextToCol(TextArticleTitle.Text)
        mcolCommentText = TextToCol(TextCommentText.Text)
        ' Only auto delete starts the timer at load; with just auto download checked, the timer
        ' waits for the user.
        If CheckAuto.CheckState = System.Windows.Forms.CheckState.Checked Then
            CommandTimerStart_Click(CommandTimerStart, New System.EventArgs())
            TextInterval.Enabled = True
        End If
    End Sub

    Private Sub FormMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When saving credentials is off, the stored ID and password are overwritten with empty
        ' strings rather than kept.
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "SaveIDPass", CheckSaveIDPass.CheckState)
        If CheckSaveIDPass.CheckState = System.Windows.Forms.CheckState.Checked Then
            SaveSetting(APP_VENDOR, AMEBLO_TBSE, "AmebloID", TextAmebloID.Text)
            ' The password is stored in the encoded form from EncryptPassword, which
            ' DecryptPassword reverses on load.
            SaveSetting(APP_VENDOR, AMEBLO_TBSE, "Password", EncryptPassword(TextPassword.Text))
        Else
            SaveSetting(APP_VENDOR, AMEBLO_TBSE, "AmebloID", "")
            SaveSetting(APP_VENDOR, AMEBLO_TBSE, "Password", "")
        End If
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "CheckAuto", CheckAuto.CheckState)
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "Interval", TextInterval.Text)
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "CheckAutoDownload", CheckAutoDownload.CheckState)
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "IntervalDownload", TextAutoDownload.Text)
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "SPAMDetection", CheckSpamDetection.CheckState)

        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "BlogTitle", TextBlogTitle.Text)
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "BlogURL", TextBlogURL.Text)
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "ArticleTitle", TextArticleTitle.Text)
        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "CommentText", TextCommentText.Text)

        SaveSetting(APP_VENDOR, AMEBLO_TBSE, "LogList", CheckLogList.Checked)
    End Sub

    Private Sub TextArticleTitle_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextArticleTitle.Validating
        ' Rebuilding on Validating means edits take effect when focus leaves the box; a run
        ' started before that still uses the old patterns.
        mcolArticleTitle = TextToCol(TextArticleTitle.Text)
    End Sub

    Private Sub TextBlogTitle_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextBlogTitle.Validating
        mcolBlogTitle = TextToCol(TextBlogTitle.Text)
    End Sub

    Private Sub TextBlogURL_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextBlogURL.Validating
        mcolBlogURL = TextToCol(TextBlogURL.Text)
    End Sub

    Private Sub TextCommentText_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextCommentText.Validating, TextArticleTitle.Validating
        mcolCommentText = TextToCol(TextCommentText.Text)
    End Sub

    Private Sub TextInterval_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextInterval.Validating
        ' With errors resumed, text that CInt cannot convert leaves i at 0. Empty or non-numeric
        ' input is therefore refused by the same check as a value below 15: "abc" and "10" both
        ' show the message and keep focus in the box.
        On Error Resume Next
        Dim i As Integer = CInt(TextInterval.Text)
        If i < 15 Then
            MsgBox("監視間隔は 15 分以上にしてください。", MsgBoxStyle.Critical, "Ameblo Trackback SPAM Eraser")
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub TextAutoDownload_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextAutoDownload.Validating
        ' Same rule as TextInterval_Validating: unconvertible text counts as 0 and is refused
        ' along with anything under 15.
        On Error Resume Next
        Dim i As Integer = CInt(TextAutoDownload.Text)
        If i < 15 Then
            MsgBox("ダウンロード間隔は 15 分以上にしてください。", MsgBoxStyle.Critical, "Ameblo Trackback SPAM Eraser")
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        Dim url As String
        url = eventArgs.Url.ToString
        ' With no wildcards, this Like pattern matches only that exact address, so only a
        ' navigation to it is cancelled.
        If url Like "http:///" Then
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Dim url As String = eventArgs.Url.ToString()
        ' Late-bound DOM document passed to the page handlers; Option Strict Off lets them call
        ' Forms, Body and elements without typed interfaces.
        Dim objDoc As Object = WebBrowser1.Document.DomDocument
        ' Every completed page counts toward the limit, login and redirect pages included. Once
        ' more than 30 have loaded in a run, later pages are only logged as errors and no further
        ' navigation is started.
        If mcDownload > 30 Then
            WriteError("想定回数以上のアクセスが発生したため、負荷軽減のため処理を中断します。")
        Else
            mcDownload = mcDownload + 1
            ' Because * can match nothing, this pattern also matches the plain list address. Each
            ' list page therefore goes through DoLogin, which falls through to CheckTrackback when
            ' the page shows no login form.
            If url Like "http*://blog.ameba.jp/ucs/trackback/trackbacklist.do" Then
                DoLogin(objDoc)
            ElseIf url Like "http://blog.ameba.jp/ucs/timeoutlogin.do" Then
                CheckError(objDoc)
            ElseIf url = "http://blog.ameba.jp/ucs/srvmenu.do" Then
                WebBrowser1.Navigate(New System.Uri("http://blog.ameba.jp/ucs/trackback/trackbacklist.do"))
            ElseIf url = "http://blog.ameba.jp/ucs/trackback/trackbacklist.do" Then
                CheckTrackback(objDoc)
            ElseIf url Like "http://blog.ameba.jp/ucs/trackback/trackbackconfirm.do" Then
                ConfirmRemove(objDoc)
            ElseIf url Like "http://blog.ameba.jp/ucs/trackback/trackbacklist.do?*" Then
                ' Reloading the list makes CheckTrackback run again, so deleting repeats until a
                ' pass finds nothing, and that pass moves on to comments.
                WebBrowser1.Navigate(New System.Uri("http://blog.ameba.jp/ucs/trackback/trackbacklist.do"))
                WriteLog("削除しました。トラックバックリストを再取得しています。")
            ElseIf url = "http://blog.ameba.jp/ucs/comment/commentlist.do" Then
                CheckComment(objDoc)
            ElseIf url Like "http://blog.ameba.jp/ucs/comment/commentconfirm.do" Then
                ConfirmRemoveComment(objDoc)
            ElseIf url Like "http://blog.ameba.jp/ucs/comment/commentlist.do?*" Then
                WebBrowser1.Navigate(New System.Uri("http://blog.ameba.jp/ucs/comment/commentlist.do"))
                WriteLog("削除しました。コメントリストを再取得しています。")
            ElseIf url Like SPAM_DOWNLOAD_URL & "*" Then
                ' DownloadSPAMURL already returns to idle on success; this second call also clears
                ' the state when no marker was found or an error occurred.
                DownloadSPAMURL(objDoc)
                DownloadComplete()
            ElseIf url Like "nav:*" Then
                WriteError("エラーが発生しました。")
            ElseIf url = "http://blog.ameba.jp/index.do" Then
                DownloadComplete()
            ElseIf (url = "http://blog.ameba.jp/ucs/login.do") Or (url = "http://blog.ameba.jp/ucs/logout.do") Or (url = "http://www.ameba.jp/") Then
            Else
                WriteError("想定外のページに転送されました。(URL:" & url & ")")
            End If
        End If
    End Sub

    Private Sub DoLogin(ByRef objDoc As Object)
        On Error Resume Next
        Dim objForm As Object
        ' A login form means the session is not signed in. When it is absent but the list form is
        ' present, the list is already shown and is processed directly.
        objForm = objDoc.Forms.Item("srvLoginForm")
        If objForm Is Nothing Then
            objForm = objDoc.Forms.Item("trackbackListForm")
            If objForm Is Nothing Then
                WriteError("ログイン フォームが見つかりませんでした。")
            Else
                CheckTrackback(objDoc)
            End If
            Exit Sub
        End If
        WriteLog("ログインしています。")
        ' Fills the fields by their form names and submits; the resulting page arrives through
        ' DocumentCompleted. With Resume Next, a missing field or failed submit shows up only
        ' through Err afterwards.
        objForm.elements("user_name").Value = TextAmebloID.Text
        objForm.elements("password").Value = TextPassword.Text
        objForm.submit()
        If Err.Number <> 0 Then
            WriteError("ログインに失敗しました。")
        End If
    End Sub

    Private Sub CheckError(ByRef objDoc As Object)
        On Error Resume Next
        Dim i As Integer
        Dim strLog As String
        ' The marker is matched literally, case included, against the body's HTML. 18 is its
        ' length, so Mid starts right after it and the message runs to the next tag; if the marker
        ' is absent, nothing is logged.
        i = InStr(objDoc.Body.InnerHtml, "<SPAN class=error>")
        If i > 0 Then
            strLog = Mid(objDoc.Body.InnerHtml, i + 18)
            strLog = Strings.Left(strLog, InStr(strLog, "<") - 1)
            WriteError("ログインでエラーが発生しました。:" & strLog)
        End If
    End Sub
    Private Sub CheckTrackback(ByRef objDoc As Object)
        On Error Resume Next
        Dim objElement, objForm As Object
        Dim bDelete As Boolean
        Dim bFound As Boolean
        Dim strBlogName As String = ""
        Dim strURL, strArticle, strTrack As String
        strURL = ""
        strArticle = ""
        strTrack = ""
        objForm = objDoc.Forms.Item("trackbackListForm")
        If objForm Is Nothing Then
            WriteError("トラックバックリストが見つかりませんでした。")
            Exit Sub
        End If
        WriteLog("トラックバックリストの取得を完了しました。")
        bDelete = False
        mstrTrackbackList = ""
        ' Inputs are walked in document order. Each entry is expected as entry_id, then name,
        ' title and URL fields, then its del_index checkbox: entry_id resets the per-entry values,
        ' and del_index decides on the entry collected since.
        For Each objElement In objForm.elements
            If TypeName(objElement) Like "HTMLInputElement*" Then
                Select Case objElement.Name
                    Case "proc"
                        ' Sets proc to spam_confirm before any submit; the next expected page is
                        ' the confirmation page handled by ConfirmRemove.
                        objElement.value = "spam_confirm"
                    Case "entry_id"
                        bFound = False
                        strBlogName = ""
                        strTrack = ""
                        strURL = ""
                        strArticle = ""
                    Case "trackback_blog_name"
                        ' Each field is tested against its own pattern list; a match in any of
                        ' them marks the entry, since CheckNGWord never clears bFound.
                        CheckNGWord(mcolBlogTitle, objElement.Value, bFound)
                        ' strTrack becomes "name - title - url", the key used both in the log and
                        ' for duplicate counting.
                        strTrack = strTrack & objElement.Value
                        strBlogName = objElement.Value
                    Case "trackback_title"
                        CheckNGWord(mcolArticleTitle, objElement.Value, bFound)
                        strTrack = strTrack & " - " & objElement.Value
                        strArticle = objElement.value
                    Case "trackback_url"
                        CheckNGWord(mcolBlogURL, objElement.Value, bFound)
                        strTrack = strTrack & " - " & objElement.Value
                        strURL = objElement.Value
                    Case "del_index"
                        ' An empty key means no fields were collected since the last entry_id, so
                        ' that checkbox is left alone.
                        If strTrack <> "" Then
                            If Not bFound And (CheckSpamDetection.CheckState = System.Windows.Forms.CheckState.Checked) Then
                                ' The list holds only entries above this one on the page, and
                                ' IsSPAMArticle needs two earlier occurrences. With three
                                ' identical entries, the first two are kept and the third onward
                                ' is deleted. The count also includes longer earlier keys that
                                ' contain this one.
                                bFound = IsSPAMArticle(mstrTrackbackList, strTrack)
                                If Not bFound Then
                                    ' Also flagged when the title equals the sender's blog name,
                                    ' or when the URL lies under a host named exactly like the
                                    ' blog name.
                                    If (strArticle = strBlogName) Or (strURL Like "http://" & strBlogName & "/*") Then
                                        bFound = True
                                    End If
                                End If
                            End If
                            ' Prepended after the check, so the entry does not count itself.
                            mstrTrackbackList = strTrack & vbCrLf & mstrTrackbackList
                            If bFound Then
                                ' Learns the sender, so later passes and future runs match it by
                                ' pattern.
                                AddIfNotExist(strBlogName, strURL)
                                objElement.Checked = True
                                bDelete = True
                                WriteLog("削除:" & strTrack)
                            End If
                        End If
                End Select
            End If
        Next objElement
        ' Nothing is submitted when no box was checked; the run then moves on to comments instead.
        If bDelete Then
            objForm.submit()
            If Err.Number = 0 Then
                WriteLog("削除リクエストを送信しています。")
            Else
                WriteError("削除リクエストの送信でエラーが発生しました。")
            End If
        Else
            WriteLog("削除対象のトラックバックはありませんでした。")
            WriteLog("コメントのリストを取得しています。")
            WebBrowser1.Navigate(New System.Uri("http://blog.ameba.jp/ucs/comment/commentlist.do"))
        End If
    End Sub

    Private Sub ConfirmRemove(ByRef objDoc As Object)
        On Error Resume Next
        Dim objForm As Object
        objForm = objDoc.Forms.Item("trackbackListForm")
        If objForm Is Nothing Then
            WriteError("確認フォームの取得に失敗しました。")
            Exit Sub
        End If
        ' Submits the confirmation form unchanged; Err is checked because Resume Next hides a
        ' failed submit.
        objForm.submit()
        If Err.Number = 0 Then
            WriteLog("削除確認を行っています。")
        Else
            WriteError("削除確認でエラーが発生しました。")
        End If
    End Sub

    Private Sub CheckComment(ByRef objDoc As Object)
        On Error Resume Next
        Dim objElement, objForm As Object
        Dim bDelete As Boolean
        Dim bFound As Boolean
        Dim strComment As String
        Dim strURL As String
        strComment = ""
        strURL = ""
        objForm = objDoc.Forms.Item("commentListForm")
        If objForm Is Nothing Then
            WriteError("コメントリストが見つかりませんでした。")
            Exit Sub
        End If
        WriteLog("コメントリストの取得を完了しました。")
        bDelete = False
        mstrCommentList = ""
        ' Same walk as CheckTrackback, except that the author is checked against the blog title
        ' patterns, the URL against the URL patterns and the body against the comment patterns.
        For Each objElement In objForm.elements
            If TypeName(objElement) Like "HTMLInputElement*" Then
                Select Case objElement.Name
                    Case "entry_id"
                        bFound = False
                        strComment = ""
                    Case "comment_name"
                        CheckNGWord(mcolBlogTitle, objElement.Value, bFound)
                        strComment = strComment & " - " & objElement.Value
                    Case "comment_title"
                        CheckNGWord(mcolArticleTitle, objElement.Value, bFound)
                        strComment = strComment & " - " & objElement.Value
                    Case "comment_url"
                        CheckNGWord(mcolBlogURL, objElement.Value, bFound)
                        strComment = strComment & objElement.Value
                        strURL = objElement.Value
                    Case "comment_text"
                        CheckNGWord(mcolCommentText, objElement.Value, bFound)
                        strComment = strComment & " - " & objElement.Value
                    Case "del_index"
                        If strComment <> "" Then
                            If Not bFound And (CheckSpamDetection.CheckState = System.Windows.Forms.CheckState.Checked) Then
                                ' Same two-earlier-occurrences rule as for trackbacks; comments
                                ' get no name-versus-title check.
                                bFound = IsSPAMArticle(mstrCommentList, strComment)
                            End If
                            mstrCommentList = strComment & vbCrLf & mstrCommentList
                            If bFound Then
                                ' No blog name is passed for comments, so only the URL is
                                ' learned. An empty URL makes AddIfNotExist learn nothing.
                                AddIfNotExist("", strURL)
                                objElement.Checked = True
                                bDelete = True
                                WriteLog("削除:" & strComment)
                            End If
                        End If
                End Select
            End If
        Next objElement
        If bDelete Then
            objForm.submit()
            If Err.Number = 0 Then
                WriteLog("削除リクエストを送信しています。")
            Else
                WriteError("削除リクエストの送信でエラーが発生しました。")
            End If
        Else
            WriteLog("削除対象のコメントはありませんでした。")
            ' The collected lists are dumped only at the end of a run with nothing left to delete.
            If (CheckLogList.Checked) Then
                WriteLog("トラックバックのリスト" & vbCrLf & mstrTrackbackList)
                WriteLog("コメントのリスト" & vbCrLf & mstrCommentList)
            End If
            WriteLog("削除処理が完了しました。")
            ' Returns to idle before logging out; WebBrowser1_DocumentCompleted then passes over
            ' the logout page.
            DownloadComplete()
            WebBrowser1.Navigate(New System.Uri("http://blog.ameba.jp/ucs/logout.do"))
        End If
    End Sub

    Private Sub ConfirmRemoveComment(ByRef objDoc As Object)
        On Error Resume Next
        Dim objForm As Object
        objForm = objDoc.Forms.Item("commentListForm")
        If objForm Is Nothing Then
            WriteError("確認フォームの取得に失敗しました。")
            Exit Sub
        End If
        ' Same as ConfirmRemove, but for the comment list form.
        objForm.submit()
        If Err.Number = 0 Then
            WriteLog("削除確認を行っています。")
        Else
            WriteError("削除確認でエラーが発生しました。")
        End If
    End Sub

    Private Sub DownloadSPAMURL(ByRef objDoc As Object)
        ' Any runtime error jumps to L0 and is logged without calling DownloadComplete here; the
        ' caller's own call then restores idle.
        On Error GoTo L0
        Dim i As Integer
        Dim strAll, strURL As String
        Dim colNewURL As Collection
        Dim k As Short
        strAll = objDoc.Body.InnerHtml
        i = InStr(strAll, SPAM_URL_START)
        If i > 0 Then
            ' Skips to the end of the tag containing the marker, and the list is the text up to
            ' the next '<'. If no '<' follows, Left gets a negative length and the error handler
            ' takes over.
            i = InStr(i, strAll, ">") + 1
            strURL = Mid(strAll, i)
            i = InStr(strURL, "<")
            strURL = Strings.Left(strURL, i - 1)
            colNewURL = TextToCol(strURL)
            ' Ensures appended lines start on a new line; on an empty box this adds a leading line
            ' break, which TextToCol later drops.
            If Strings.Right(TextBlogURL.Text, 1) <> vbLf Then
                TextBlogURL.Text = TextBlogURL.Text & vbCrLf
            End If
            For k = 1 To colNewURL.Count
                If (colNewURL(k) <> "") Then
                    ' Skipped when the text occurs anywhere in the box, so a URL already contained
                    ' in a longer line is not added.
                    If InStr(TextBlogURL.Text, colNewURL(k)) = 0 Then
                        TextBlogURL.Text = TextBlogURL.Text & colNewURL(k) & vbCrLf
                    End If
                End If
            Next k
            ' Calls the Validating handler directly to rebuild mcolBlogURL from the updated box.
            TextBlogURL_Validating(TextBlogURL, New System.ComponentModel.CancelEventArgs())
            WriteLog("SPAM URL のダウンロードを完了しました。")
            DownloadComplete()
        Else
            WriteError("SPAM URL が見つかりませんでした。")
        End If
        Exit Sub
L0:
        WriteError("SPAM URL のダウンロードでエラーが発生しました。")
    End Sub

    ''' <summary>
    ''' Splits text into a Collection of trimmed, non-blank lines, accepting CRLF or bare LF
    ''' endings. For example, " a " + vbCrLf + vbCrLf + "b" gives two items, "a" and "b". Empty
    ''' input yields an empty Collection, and items are 1-based, as CheckNGWord expects.
    ''' </summary>
    Private Function TextToCol(ByVal strText As String) As Collection
        TextToCol = New Collection
        Dim arrText() As String
        Dim i As Short
        strText = Replace(strText, vbCrLf, vbLf)
        arrText = Split(strText, vbLf)
        For i = LBound(arrText) To UBound(arrText)
            arrText(i) = Trim(arrText(i))
            If arrText(i) <> "" Then
                TextToCol.Add(arrText(i))
            End If
        Next i
    End Function

    ''' <summary>
    ''' Tests strText against every pattern with Like, so patterns use Like syntax. Without
    ''' wildcards a pattern must equal the whole text: spam matches only "spam", while *spam*
    ''' matches any text containing it. bRemove is only ever set to True, so callers reset it and
    ''' can chain several lists into one flag.
    ''' </summary>
    Private Sub CheckNGWord(ByRef colNGWords As Collection, ByVal strText As String, ByRef bRemove As Boolean)
        Dim i As Short
        For i = 1 To colNGWords.Count
            If strText Like colNGWords(i).ToString() Then
                bRemove = True
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Counts occurrences of strArticle in strLog by restarting InStr one character past each hit,
    ''' so overlapping matches also count. For example, "ab" in "xab" + vbCrLf + "ab" is found twice
    ''' and returns True, while a single occurrence returns False.
    ''' </summary>
    Private Function IsSPAMArticle(ByVal strLog As String, ByVal strArticle As String) As Boolean
        Dim i As Integer
        Dim c As Integer = 0
        i = InStr(strLog, strArticle)
        Do While i > 0
            c = c + 1
            i = InStr(i + 1, strLog, strArticle)
        Loop
        If c >= 2 Then
            IsSPAMArticle = True
        Else
            IsSPAMArticle = False
        End If
    End Function

    ''' <summary>
    ''' Adds a flagged sender's blog name and URL folder to the filter boxes and collections,
    ''' skipping any already covered by an existing pattern; nothing is learned when the URL is
    ''' empty.
    ''' </summary>
    Private Sub AddIfNotExist(ByVal strBlogName As String, ByVal strURL As String)
        Dim bFound As Boolean
        Dim i As Integer
        Dim strValue As String = ""
        If strURL = "" Then Exit Sub
        bFound = False
        CheckNGWord(mcolBlogTitle, strBlogName, bFound)
        ' Skipped when an existing pattern already matches the name, so covered names are not
        ' added again, and for an empty name, which would match every nameless sender.
        If Not bFound And strBlogName <> "" Then
            ' A line break is added first when the box does not already end with one, so the new
            ' name goes on its own line.
            strValue = TextBlogTitle.Text
            If strValue <> "" AndAlso strValue.Substring(strValue.Length - 1, 1) <> vbLf Then
                strValue = strValue & vbCrLf
            End If
            TextBlogTitle.Text = strValue & strBlogName & vbCrLf
            mcolBlogTitle.Add(strBlogName)
        End If
        ' The URL is cut after its last slash and given a trailing *, so every page in that folder
        ' matches. For example, a URL whose last slash is its 24th character keeps its first 24
        ' characters plus *. A last slash at position 8 or earlier leaves the URL as it is, with
        ' no wildcard.
        i = InStrRev(strURL, "/")
        If i > 8 Then
            strURL = strURL.Substring(0, i) + "*"
        End If
        bFound = False
        ' The widened pattern is checked against the existing URL patterns, so a folder already
        ' covered by a broader pattern is not added.
        CheckNGWord(mcolBlogURL, strURL, bFound)
        If Not bFound Then
            strValue = TextBlogURL.Text
            If strValue <> "" AndAlso strValue.Substring(strValue.Length - 1, 1) <> vbLf Then
                strValue = strValue & vbCrLf
            End If
            TextBlogURL.Text = strValue & strURL & vbCrLf
            mcolBlogURL.Add(strURL)
        End If
    End Sub

    Private Sub WriteLog(ByVal strLog As String)
        ' Each line is prefixed with the current time in long time format and '>'. The caret is
        ' set just before the final line break and scrolled into view, so the newest line is
        ' visible.
        TextLog.Text = TextLog.Text & FormatDateTime(Now, DateFormat.LongTime) & ">" & strLog & vbCrLf
        TextLog.SelectionStart = Len(TextLog.Text) - 2
        TextLog.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' The single place that returns to idle and re-enables both commands; every run must reach it
    ''' before the timer or the buttons can start another.
    ''' </summary>
    Private Sub DownloadComplete()
        mState = DL_STATE.DLST_IDLE
        CommandDelete.Enabled = True
        CommandGetSPAMURL.Enabled = True
    End Sub

    ''' <summary>
    ''' Only logs, like WriteLog; the run state is left unchanged.
    ''' </summary>
    Private Sub WriteError(ByVal strLog As String)
        WriteLog(strLog)
    End Sub

    ''' <summary>
    ''' Encodes each character as two key characters. The character's code plus a running offset,
    ''' which grows by 26 per character, is kept to 8 bits and split into high and low nibbles. For
    ''' example, code 65 in first position gives 91, nibbles 5 and 11, so the 6th and 12th key
    ''' characters. Output is twice the input length.
    ''' </summary>
    Private Function EncryptPassword(ByVal strPassword As String) As String
        Dim i, HiBits, LoBits, NewChr, KeyOffset As Integer
        Dim RtnVal As String
        RtnVal = ""
        KeyOffset = 0
        For i = 1 To Len(strPassword)
            'パスワード文字列から順次文字を取得
            NewChr = Asc(Mid(strPassword, i, 1))
            '文字に適当なオフセット値を加える
            KeyOffset = KeyOffset + 26
            ' And 255 wraps sums past 255, e.g. 250 + 26 = 276 becomes 20; DecryptPassword undoes
            ' this with the same mask.
            NewChr = ((NewChr + KeyOffset) And 255)
            '16 で除した時の商と余りに分ける
            HiBits = Int(NewChr / 16)
            LoBits = NewChr Mod 16
            '分けた数値を16進数文字列に変換する
            'その時、乱数的に作った16の文字列を間に挟む
            RtnVal = RtnVal & Mid(CRYPTKEY, HiBits + 1, 1) & Mid(CRYPTKEY, LoBits + 1, 1)
        Next
        EncryptPassword = RtnVal
    End Function
    ''' <summary>
    ''' Reverses EncryptPassword two characters at a time. Each character's position in CRYPTKEY
    ''' gives a nibble, the offset for that position is subtracted, and the result is masked to 8
    ''' bits. Offsets grow in the same steps of 26, so pairs must be decoded in order from the
    ''' start.
    ''' </summary>
    Private Function DecryptPassword(ByVal strEncPassword As String) As String
        Dim i, HiBits, LoBits, OldChr, KeyOffset As Integer
        Dim RtnVal As String
        RtnVal = ""
        KeyOffset = 0
        For i = 1 To Len(strEncPassword) Step 2
            ' 16 進数文字列から文字の上位ビットと下位ビットに該当する値を取得
            HiBits = InStr(CRYPTKEY, Mid(strEncPassword, i, 1)) - 1
            LoBits = InStr(CRYPTKEY, Mid(strEncPassword, i + 1, 1)) - 1
            'それらを合成して数値に変換する
            OldChr = HiBits * 16 + LoBits
            'それから暗号化時に加えたオフセット値を引く
            KeyOffset = KeyOffset + 26
            OldChr = ((OldChr - KeyOffset) And 255)
            'そうして取得した文字を元のパスワード文字列に接続する
            RtnVal = RtnVal & Chr(OldChr)
        Next
        DecryptPassword = RtnVal
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Any exception from opening the page is reported in a message box instead of
            ' propagating.
            VisitLink()
        Catch ex As Exception
            MessageBox.Show("リンクを開くことが出来ませんでした。")
        End Try
    End Sub

    ''' <summary>
    ''' Marks the link visited and opens the address with the system's default handler through
    ''' Process.Start; exceptions go to the caller.
    ''' </summary>
    Public Sub VisitLink()
        LinkLabel1.LinkVisited = True
        System.Diagnostics.Process.Start("http://www.sampleauthor.example/")
    End Sub
End Class
