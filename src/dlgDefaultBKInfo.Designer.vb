<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDefaultBKInfo
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDefaultBKInfo))
        Me.fldOpen = New System.Windows.Forms.FolderBrowserDialog()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.tabDefaultWord = New System.Windows.Forms.TabControl()
        Me.tabDefaultFolder = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnKiji = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKijiDefaultFolder = New System.Windows.Forms.TextBox()
        Me.btnBlog = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBlogDefaultFolder = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKeyWord3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtKeyWord2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtKeyWord1 = New System.Windows.Forms.TextBox()
        Me.TabAfe = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtIDAmazon = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtIDRakuten = New System.Windows.Forms.TextBox()
        Me.txtIDYoutube = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtIDYahoo = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAfeIDRakuten = New System.Windows.Forms.TextBox()
        Me.tabComm = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtRetry = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtAfeIDAmazon = New System.Windows.Forms.TextBox()
        Me.tabDefaultWord.SuspendLayout()
        Me.tabDefaultFolder.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabAfe.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabComm.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(299, 278)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(79, 21)
        Me.OK_Button.TabIndex = 7
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(387, 278)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(79, 21)
        Me.Cancel_Button.TabIndex = 57
        Me.Cancel_Button.Text = "キャンセル"
        '
        'tabDefaultWord
        '
        Me.tabDefaultWord.Controls.Add(Me.tabDefaultFolder)
        Me.tabDefaultWord.Controls.Add(Me.TabPage2)
        Me.tabDefaultWord.Controls.Add(Me.TabAfe)
        Me.tabDefaultWord.Controls.Add(Me.tabComm)
        Me.tabDefaultWord.Location = New System.Drawing.Point(1, 1)
        Me.tabDefaultWord.Name = "tabDefaultWord"
        Me.tabDefaultWord.SelectedIndex = 0
        Me.tabDefaultWord.Size = New System.Drawing.Size(474, 260)
        Me.tabDefaultWord.TabIndex = 58
        '
        'tabDefaultFolder
        '
        Me.tabDefaultFolder.Controls.Add(Me.GroupBox1)
        Me.tabDefaultFolder.Location = New System.Drawing.Point(4, 21)
        Me.tabDefaultFolder.Name = "tabDefaultFolder"
        Me.tabDefaultFolder.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDefaultFolder.Size = New System.Drawing.Size(466, 235)
        Me.tabDefaultFolder.TabIndex = 0
        Me.tabDefaultFolder.Text = "フォルダ初期設定"
        Me.tabDefaultFolder.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnKiji)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtKijiDefaultFolder)
        Me.GroupBox1.Controls.Add(Me.btnBlog)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtBlogDefaultFolder)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(379, 130)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "初期表示フォルダの設定"
        '
        'btnKiji
        '
        Me.btnKiji.Location = New System.Drawing.Point(284, 90)
        Me.btnKiji.Name = "btnKiji"
        Me.btnKiji.Size = New System.Drawing.Size(71, 25)
        Me.btnKiji.TabIndex = 3
        Me.btnKiji.Text = "参照"
        Me.btnKiji.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 12)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "記事情報フォルダ"
        '
        'txtKijiDefaultFolder
        '
        Me.txtKijiDefaultFolder.Location = New System.Drawing.Point(24, 93)
        Me.txtKijiDefaultFolder.Name = "txtKijiDefaultFolder"
        Me.txtKijiDefaultFolder.Size = New System.Drawing.Size(254, 19)
        Me.txtKijiDefaultFolder.TabIndex = 2
        '
        'btnBlog
        '
        Me.btnBlog.Location = New System.Drawing.Point(284, 41)
        Me.btnBlog.Name = "btnBlog"
        Me.btnBlog.Size = New System.Drawing.Size(71, 25)
        Me.btnBlog.TabIndex = 1
        Me.btnBlog.Text = "参照"
        Me.btnBlog.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(137, 12)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "投稿ブログ情報フォルダ"
        '
        'txtBlogDefaultFolder
        '
        Me.txtBlogDefaultFolder.Location = New System.Drawing.Point(24, 44)
        Me.txtBlogDefaultFolder.Name = "txtBlogDefaultFolder"
        Me.txtBlogDefaultFolder.Size = New System.Drawing.Size(254, 19)
        Me.txtBlogDefaultFolder.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(466, 235)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "キーワード初期設定"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtKeyWord3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtKeyWord2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtKeyWord1)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(337, 180)
        Me.GroupBox2.TabIndex = 57
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "初期表示フォルダの設定"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "キーワード３"
        Me.Label4.Visible = False
        '
        'txtKeyWord3
        '
        Me.txtKeyWord3.Location = New System.Drawing.Point(24, 141)
        Me.txtKeyWord3.Name = "txtKeyWord3"
        Me.txtKeyWord3.Size = New System.Drawing.Size(254, 19)
        Me.txtKeyWord3.TabIndex = 6
        Me.txtKeyWord3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "キーワード２"
        Me.Label2.Visible = False
        '
        'txtKeyWord2
        '
        Me.txtKeyWord2.Location = New System.Drawing.Point(24, 93)
        Me.txtKeyWord2.Name = "txtKeyWord2"
        Me.txtKeyWord2.Size = New System.Drawing.Size(254, 19)
        Me.txtKeyWord2.TabIndex = 5
        Me.txtKeyWord2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "キーワード"
        '
        'txtKeyWord1
        '
        Me.txtKeyWord1.Location = New System.Drawing.Point(24, 44)
        Me.txtKeyWord1.Name = "txtKeyWord1"
        Me.txtKeyWord1.Size = New System.Drawing.Size(254, 19)
        Me.txtKeyWord1.TabIndex = 4
        '
        'TabAfe
        '
        Me.TabAfe.Controls.Add(Me.GroupBox7)
        Me.TabAfe.Controls.Add(Me.GroupBox3)
        Me.TabAfe.Location = New System.Drawing.Point(4, 21)
        Me.TabAfe.Name = "TabAfe"
        Me.TabAfe.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAfe.Size = New System.Drawing.Size(466, 235)
        Me.TabAfe.TabIndex = 2
        Me.TabAfe.Text = "ＩＤ初期設定"
        Me.TabAfe.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtIDAmazon)
        Me.GroupBox7.Controls.Add(Me.Label19)
        Me.GroupBox7.Controls.Add(Me.txtIDRakuten)
        Me.GroupBox7.Controls.Add(Me.txtIDYoutube)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Controls.Add(Me.Label15)
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Controls.Add(Me.txtIDYahoo)
        Me.GroupBox7.Location = New System.Drawing.Point(18, 96)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(416, 133)
        Me.GroupBox7.TabIndex = 59
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "検索用ＩＤの設定"
        '
        'txtIDAmazon
        '
        Me.txtIDAmazon.Location = New System.Drawing.Point(86, 102)
        Me.txtIDAmazon.Name = "txtIDAmazon"
        Me.txtIDAmazon.Size = New System.Drawing.Size(315, 19)
        Me.txtIDAmazon.TabIndex = 61
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(22, 105)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "アマゾン"
        '
        'txtIDRakuten
        '
        Me.txtIDRakuten.Location = New System.Drawing.Point(86, 77)
        Me.txtIDRakuten.Name = "txtIDRakuten"
        Me.txtIDRakuten.Size = New System.Drawing.Size(315, 19)
        Me.txtIDRakuten.TabIndex = 59
        '
        'txtIDYoutube
        '
        Me.txtIDYoutube.Location = New System.Drawing.Point(86, 50)
        Me.txtIDYoutube.Name = "txtIDYoutube"
        Me.txtIDYoutube.Size = New System.Drawing.Size(315, 19)
        Me.txtIDYoutube.TabIndex = 58
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(22, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 12)
        Me.Label16.TabIndex = 57
        Me.Label16.Text = "YAHOO"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(22, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 12)
        Me.Label15.TabIndex = 56
        Me.Label15.Text = "YOUTUBE"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(22, 77)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 55
        Me.Label14.Text = "楽天"
        '
        'txtIDYahoo
        '
        Me.txtIDYahoo.Location = New System.Drawing.Point(86, 23)
        Me.txtIDYahoo.Name = "txtIDYahoo"
        Me.txtIDYahoo.Size = New System.Drawing.Size(315, 19)
        Me.txtIDYahoo.TabIndex = 4
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.txtAfeIDAmazon)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtAfeIDRakuten)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(416, 71)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "アフェリエイトＩＤの設定"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "楽天"
        '
        'txtAfeIDRakuten
        '
        Me.txtAfeIDRakuten.Location = New System.Drawing.Point(86, 23)
        Me.txtAfeIDRakuten.Name = "txtAfeIDRakuten"
        Me.txtAfeIDRakuten.Size = New System.Drawing.Size(315, 19)
        Me.txtAfeIDRakuten.TabIndex = 4
        '
        'tabComm
        '
        Me.tabComm.Controls.Add(Me.GroupBox4)
        Me.tabComm.Location = New System.Drawing.Point(4, 21)
        Me.tabComm.Name = "tabComm"
        Me.tabComm.Size = New System.Drawing.Size(466, 235)
        Me.tabComm.TabIndex = 3
        Me.tabComm.Text = "投稿処理初期設定"
        Me.tabComm.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Location = New System.Drawing.Point(18, 19)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(416, 204)
        Me.GroupBox4.TabIndex = 59
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "投稿処理の設定"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtRetry)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Location = New System.Drawing.Point(24, 133)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(373, 54)
        Me.GroupBox6.TabIndex = 63
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "リトライ回数"
        '
        'txtRetry
        '
        Me.txtRetry.Location = New System.Drawing.Point(312, 26)
        Me.txtRetry.MaxLength = 1
        Me.txtRetry.Name = "txtRetry"
        Me.txtRetry.Size = New System.Drawing.Size(19, 19)
        Me.txtRetry.TabIndex = 71
        Me.txtRetry.Text = "9"
        Me.txtRetry.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(338, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "回"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 33)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(197, 12)
        Me.Label12.TabIndex = 61
        Me.Label12.Text = "・投稿処理のリトライ回数（0～9）"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtTimeout)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Location = New System.Drawing.Point(20, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(377, 108)
        Me.GroupBox5.TabIndex = 62
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "タイムアウト時間"
        '
        'txtTimeout
        '
        Me.txtTimeout.Location = New System.Drawing.Point(303, 67)
        Me.txtTimeout.MaxLength = 3
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(32, 19)
        Me.txtTimeout.TabIndex = 70
        Me.txtTimeout.Text = "999"
        Me.txtTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(342, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "秒"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 12)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "　"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(21, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(335, 12)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "・0秒の場合はサーバから応答があるまで処理を続行します。"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(269, 12)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "・指定時間で投稿処理を中断します。（0～999）"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(22, 115)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 12)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "リトライ回数"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(22, 45)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 57
        Me.Label17.Text = "アマゾン"
        '
        'txtAfeIDAmazon
        '
        Me.txtAfeIDAmazon.Location = New System.Drawing.Point(86, 45)
        Me.txtAfeIDAmazon.Name = "txtAfeIDAmazon"
        Me.txtAfeIDAmazon.Size = New System.Drawing.Size(315, 19)
        Me.txtAfeIDAmazon.TabIndex = 5
        '
        'dlgDefaultBKInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 311)
        Me.Controls.Add(Me.tabDefaultWord)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDefaultBKInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "メルブロライター　初期設定画面"
        Me.tabDefaultWord.ResumeLayout(False)
        Me.tabDefaultFolder.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabAfe.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tabComm.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fldOpen As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tabDefaultWord As System.Windows.Forms.TabControl
    Friend WithEvents tabDefaultFolder As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnKiji As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKijiDefaultFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBlog As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBlogDefaultFolder As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKeyWord3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKeyWord2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKeyWord1 As System.Windows.Forms.TextBox
    Friend WithEvents TabAfe As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtAfeIDRakuten As System.Windows.Forms.TextBox
    Friend WithEvents tabComm As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtIDYahoo As System.Windows.Forms.TextBox
    Friend WithEvents txtIDRakuten As System.Windows.Forms.TextBox
    Friend WithEvents txtIDYoutube As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtRetry As System.Windows.Forms.TextBox
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox
    Friend WithEvents txtIDAmazon As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtAfeIDAmazon As System.Windows.Forms.TextBox
End Class
