<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTipHint As System.Windows.Forms.ToolTip
    Public WithEvents CheckAuto As System.Windows.Forms.CheckBox
    Public WithEvents CommandGetSPAMURL As System.Windows.Forms.Button
    Public WithEvents CommandTimerStart As System.Windows.Forms.Button
    Public WithEvents CheckSaveIDPass As System.Windows.Forms.CheckBox
    Public WithEvents TextLog As System.Windows.Forms.TextBox
    Public WithEvents TextArticleTitle As System.Windows.Forms.TextBox
    Public WithEvents TextBlogURL As System.Windows.Forms.TextBox
    Public WithEvents TextBlogTitle As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CheckTimer As System.Windows.Forms.Timer
    Public WithEvents CommandDelete As System.Windows.Forms.Button
    Public WithEvents TextInterval As System.Windows.Forms.TextBox
    Public WithEvents TextPassword As System.Windows.Forms.TextBox
    Public WithEvents TextAmebloID As System.Windows.Forms.TextBox
    Public WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.ToolTipHint = New System.Windows.Forms.ToolTip(Me.components)
        Me.CommandGetSPAMURL = New System.Windows.Forms.Button
        Me.CommandTimerStart = New System.Windows.Forms.Button
        Me.CheckSaveIDPass = New System.Windows.Forms.CheckBox
        Me.TextArticleTitle = New System.Windows.Forms.TextBox
        Me.TextBlogURL = New System.Windows.Forms.TextBox
        Me.TextBlogTitle = New System.Windows.Forms.TextBox
        Me.CommandDelete = New System.Windows.Forms.Button
        Me.TextInterval = New System.Windows.Forms.TextBox
        Me.CheckAuto = New System.Windows.Forms.CheckBox
        Me.TextPassword = New System.Windows.Forms.TextBox
        Me.TextAmebloID = New System.Windows.Forms.TextBox
        Me.TextCommentText = New System.Windows.Forms.TextBox
        Me.TextAutoDownload = New System.Windows.Forms.TextBox
        Me.TextLog = New System.Windows.Forms.TextBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.CheckTimer = New System.Windows.Forms.Timer(Me.components)
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.CheckLogList = New System.Windows.Forms.CheckBox
        Me.CheckAutoDownload = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.CheckSpamDetection = New System.Windows.Forms.CheckBox
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CommandGetSPAMURL
        '
        Me.CommandGetSPAMURL.BackColor = System.Drawing.SystemColors.Control
        Me.CommandGetSPAMURL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandGetSPAMURL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandGetSPAMURL.Location = New System.Drawing.Point(8, 87)
        Me.CommandGetSPAMURL.Name = "CommandGetSPAMURL"
        Me.CommandGetSPAMURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandGetSPAMURL.Size = New System.Drawing.Size(101, 25)
        Me.CommandGetSPAMURL.TabIndex = 9
        Me.CommandGetSPAMURL.Text = "SPAM URL 取得"
        Me.ToolTipHint.SetToolTip(Me.CommandGetSPAMURL, "http://ameblo.jp/ameblotbspameraser より SPAM 認定 URL を取得します。")
        Me.CommandGetSPAMURL.UseVisualStyleBackColor = False
        '
        'CommandTimerStart
        '
        Me.CommandTimerStart.BackColor = System.Drawing.SystemColors.Control
        Me.CommandTimerStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandTimerStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandTimerStart.Location = New System.Drawing.Point(87, 56)
        Me.CommandTimerStart.Name = "CommandTimerStart"
        Me.CommandTimerStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandTimerStart.Size = New System.Drawing.Size(89, 25)
        Me.CommandTimerStart.TabIndex = 8
        Me.CommandTimerStart.Text = "自動監視開始"
        Me.ToolTipHint.SetToolTip(Me.CommandTimerStart, "自動監視を開始、終了します。")
        Me.CommandTimerStart.UseVisualStyleBackColor = False
        '
        'CheckSaveIDPass
        '
        Me.CheckSaveIDPass.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSaveIDPass.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSaveIDPass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSaveIDPass.Location = New System.Drawing.Point(192, 8)
        Me.CheckSaveIDPass.Name = "CheckSaveIDPass"
        Me.CheckSaveIDPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSaveIDPass.Size = New System.Drawing.Size(193, 17)
        Me.CheckSaveIDPass.TabIndex = 4
        Me.CheckSaveIDPass.Text = "アメブロ ID、パスワードを保存"
        Me.ToolTipHint.SetToolTip(Me.CheckSaveIDPass, "アメブロ ID やパスワードをレジストリに保存する場合はオンにします。")
        Me.CheckSaveIDPass.UseVisualStyleBackColor = False
        '
        'TextArticleTitle
        '
        Me.TextArticleTitle.AcceptsReturn = True
        Me.TextArticleTitle.BackColor = System.Drawing.SystemColors.Window
        Me.TextArticleTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextArticleTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextArticleTitle.Location = New System.Drawing.Point(8, 154)
        Me.TextArticleTitle.MaxLength = 0
        Me.TextArticleTitle.Multiline = True
        Me.TextArticleTitle.Name = "TextArticleTitle"
        Me.TextArticleTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextArticleTitle.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextArticleTitle.Size = New System.Drawing.Size(353, 42)
        Me.TextArticleTitle.TabIndex = 14
        Me.ToolTipHint.SetToolTip(Me.TextArticleTitle, "トラックバック SPAM の記事タイトルやコメント SPAM のタイトルを指定します。")
        '
        'TextBlogURL
        '
        Me.TextBlogURL.AcceptsReturn = True
        Me.TextBlogURL.BackColor = System.Drawing.SystemColors.Window
        Me.TextBlogURL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBlogURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBlogURL.Location = New System.Drawing.Point(8, 93)
        Me.TextBlogURL.MaxLength = 0
        Me.TextBlogURL.Multiline = True
        Me.TextBlogURL.Name = "TextBlogURL"
        Me.TextBlogURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBlogURL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBlogURL.Size = New System.Drawing.Size(353, 42)
        Me.TextBlogURL.TabIndex = 13
        Me.ToolTipHint.SetToolTip(Me.TextBlogURL, "トラックバック SPAM を送ってくるブログの URL やコメント SPAM の URL を指定します。")
        '
        'TextBlogTitle
        '
        Me.TextBlogTitle.AcceptsReturn = True
        Me.TextBlogTitle.BackColor = System.Drawing.SystemColors.Window
        Me.TextBlogTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBlogTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBlogTitle.Location = New System.Drawing.Point(8, 32)
        Me.TextBlogTitle.MaxLength = 0
        Me.TextBlogTitle.Multiline = True
        Me.TextBlogTitle.Name = "TextBlogTitle"
        Me.TextBlogTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBlogTitle.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBlogTitle.Size = New System.Drawing.Size(353, 42)
        Me.TextBlogTitle.TabIndex = 12
        Me.ToolTipHint.SetToolTip(Me.TextBlogTitle, "トラックバック SPAM を送ってくるブログのタイトルやコメント SPAM の投稿者名を指定します。")
        '
        'CommandDelete
        '
        Me.CommandDelete.BackColor = System.Drawing.SystemColors.Control
        Me.CommandDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandDelete.Location = New System.Drawing.Point(8, 56)
        Me.CommandDelete.Name = "CommandDelete"
        Me.CommandDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandDelete.Size = New System.Drawing.Size(73, 25)
        Me.CommandDelete.TabIndex = 7
        Me.CommandDelete.Text = "今すぐ削除"
        Me.ToolTipHint.SetToolTip(Me.CommandDelete, "トラックバック SPAM を今すぐ削除します。")
        Me.CommandDelete.UseVisualStyleBackColor = False
        '
        'TextInterval
        '
        Me.TextInterval.AcceptsReturn = True
        Me.TextInterval.BackColor = System.Drawing.SystemColors.Window
        Me.TextInterval.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextInterval.Enabled = False
        Me.TextInterval.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextInterval.Location = New System.Drawing.Point(328, 32)
        Me.TextInterval.MaxLength = 0
        Me.TextInterval.Name = "TextInterval"
        Me.TextInterval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextInterval.Size = New System.Drawing.Size(41, 19)
        Me.TextInterval.TabIndex = 6
        Me.ToolTipHint.SetToolTip(Me.TextInterval, "自動監視の間隔を分単位で指定します。")
        '
        'CheckAuto
        '
        Me.CheckAuto.BackColor = System.Drawing.SystemColors.Control
        Me.CheckAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckAuto.Location = New System.Drawing.Point(192, 32)
        Me.CheckAuto.Name = "CheckAuto"
        Me.CheckAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAuto.Size = New System.Drawing.Size(137, 17)
        Me.CheckAuto.TabIndex = 5
        Me.CheckAuto.Text = "次の間隔で自動監視:"
        Me.ToolTipHint.SetToolTip(Me.CheckAuto, "定期的に自動監視する場合はオンにします。")
        Me.CheckAuto.UseVisualStyleBackColor = False
        '
        'TextPassword
        '
        Me.TextPassword.AcceptsReturn = True
        Me.TextPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TextPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextPassword.Location = New System.Drawing.Point(72, 32)
        Me.TextPassword.MaxLength = 0
        Me.TextPassword.Name = "TextPassword"
        Me.TextPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPassword.Size = New System.Drawing.Size(105, 19)
        Me.TextPassword.TabIndex = 3
        Me.ToolTipHint.SetToolTip(Me.TextPassword, "アメブロにログインする際のパスワードを指定します。")
        '
        'TextAmebloID
        '
        Me.TextAmebloID.AcceptsReturn = True
        Me.TextAmebloID.BackColor = System.Drawing.SystemColors.Window
        Me.TextAmebloID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextAmebloID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextAmebloID.Location = New System.Drawing.Point(72, 8)
        Me.TextAmebloID.MaxLength = 0
        Me.TextAmebloID.Name = "TextAmebloID"
        Me.TextAmebloID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextAmebloID.Size = New System.Drawing.Size(105, 19)
        Me.TextAmebloID.TabIndex = 2
        Me.ToolTipHint.SetToolTip(Me.TextAmebloID, "アメブロにログインする際の ID を指定します。")
        '
        'TextCommentText
        '
        Me.TextCommentText.AcceptsReturn = True
        Me.TextCommentText.BackColor = System.Drawing.SystemColors.Window
        Me.TextCommentText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextCommentText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextCommentText.Location = New System.Drawing.Point(8, 215)
        Me.TextCommentText.MaxLength = 0
        Me.TextCommentText.Multiline = True
        Me.TextCommentText.Name = "TextCommentText"
        Me.TextCommentText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextCommentText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextCommentText.Size = New System.Drawing.Size(353, 42)
        Me.TextCommentText.TabIndex = 15
        Me.ToolTipHint.SetToolTip(Me.TextCommentText, "コメント SPAM の本文を指定します。")
        '
        'TextAutoDownload
        '
        Me.TextAutoDownload.AcceptsReturn = True
        Me.TextAutoDownload.BackColor = System.Drawing.SystemColors.Window
        Me.TextAutoDownload.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextAutoDownload.Enabled = False
        Me.TextAutoDownload.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextAutoDownload.Location = New System.Drawing.Point(328, 91)
        Me.TextAutoDownload.MaxLength = 0
        Me.TextAutoDownload.Name = "TextAutoDownload"
        Me.TextAutoDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextAutoDownload.Size = New System.Drawing.Size(41, 19)
        Me.TextAutoDownload.TabIndex = 11
        Me.ToolTipHint.SetToolTip(Me.TextAutoDownload, "自動 SPAM URL 取得の間隔を分単位で指定します。")
        '
        'TextLog
        '
        Me.TextLog.AcceptsReturn = True
        Me.TextLog.BackColor = System.Drawing.SystemColors.Control
        Me.TextLog.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextLog.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextLog.Location = New System.Drawing.Point(8, 437)
        Me.TextLog.MaxLength = 0
        Me.TextLog.Multiline = True
        Me.TextLog.Name = "TextLog"
        Me.TextLog.ReadOnly = True
        Me.TextLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextLog.Size = New System.Drawing.Size(377, 73)
        Me.TextLog.TabIndex = 19
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.TextCommentText)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.TextArticleTitle)
        Me.Frame1.Controls.Add(Me.TextBlogURL)
        Me.Frame1.Controls.Add(Me.TextBlogTitle)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 122)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(377, 292)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "削除対象文字列"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(6, 199)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(188, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "コメント 本文:"
        '
        'Label8
        '
        Me.Label8.AutoEllipsis = True
        Me.Label8.Location = New System.Drawing.Point(6, 260)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(355, 27)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "削除対象文字列にはワイルドカードとして任意の 1 文字にマッチする ? と、 0 文字以上の文字列に" & _
            "マッチする * が使用できます。"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(6, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(188, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "記事タイトル/コメント タイトル:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(161, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "ブログ タイトル/コメント投稿者:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(6, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(136, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "ブログ URL/コメント URL:"
        '
        'CheckTimer
        '
        Me.CheckTimer.Interval = 60000
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(8, 437)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(377, 73)
        Me.WebBrowser1.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 417)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(33, 17)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "ログ:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(376, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(17, 17)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "分"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "パスワード:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "アメブロ ID:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(6, 534)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(244, 12)
        Me.LinkLabel1.TabIndex = 21
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Copyright (C) SampleAuthor. All Rights Reserved."
        '
        'CheckLogList
        '
        Me.CheckLogList.AutoSize = True
        Me.CheckLogList.Location = New System.Drawing.Point(8, 515)
        Me.CheckLogList.Name = "CheckLogList"
        Me.CheckLogList.Size = New System.Drawing.Size(215, 16)
        Me.CheckLogList.TabIndex = 16
        Me.CheckLogList.Text = "ログにトラックバックとコメントのリストを表示"
        Me.CheckLogList.UseVisualStyleBackColor = True
        '
        'CheckAutoDownload
        '
        Me.CheckAutoDownload.AutoSize = True
        Me.CheckAutoDownload.Location = New System.Drawing.Point(127, 92)
        Me.CheckAutoDownload.Name = "CheckAutoDownload"
        Me.CheckAutoDownload.Size = New System.Drawing.Size(195, 16)
        Me.CheckAutoDownload.TabIndex = 10
        Me.CheckAutoDownload.Text = "次の間隔で自動 SPAM URL 取得:"
        Me.CheckAutoDownload.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(376, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(17, 17)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "分"
        '
        'CheckSpamDetection
        '
        Me.CheckSpamDetection.AutoSize = True
        Me.CheckSpamDetection.Location = New System.Drawing.Point(192, 56)
        Me.CheckSpamDetection.Name = "CheckSpamDetection"
        Me.CheckSpamDetection.Size = New System.Drawing.Size(135, 16)
        Me.CheckSpamDetection.TabIndex = 26
        Me.CheckSpamDetection.Text = "SPAM を自動識別する"
        Me.CheckSpamDetection.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(394, 558)
        Me.Controls.Add(Me.CheckSpamDetection)
        Me.Controls.Add(Me.TextAutoDownload)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CheckAutoDownload)
        Me.Controls.Add(Me.CheckLogList)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.CommandGetSPAMURL)
        Me.Controls.Add(Me.CommandTimerStart)
        Me.Controls.Add(Me.CheckSaveIDPass)
        Me.Controls.Add(Me.TextLog)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CommandDelete)
        Me.Controls.Add(Me.TextInterval)
        Me.Controls.Add(Me.CheckAuto)
        Me.Controls.Add(Me.TextPassword)
        Me.Controls.Add(Me.TextAmebloID)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(136, 194)
        Me.Name = "FormMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Ameblo Trackback/Comment SPAM Eraser ver. 1.2"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Public WithEvents TextCommentText As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckLogList As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAutoDownload As System.Windows.Forms.CheckBox
    Public WithEvents TextAutoDownload As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckSpamDetection As System.Windows.Forms.CheckBox
#End Region
End Class
