Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TabMain = New System.Windows.Forms.TabControl
        Me.TabMeru = New System.Windows.Forms.TabPage
        Me.TabBlogSort = New System.Windows.Forms.TabPage
        Me.TabKijiSource = New System.Windows.Forms.TabPage
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.btnEditKPut2 = New System.Windows.Forms.Button
        Me.btnEditTPut2 = New System.Windows.Forms.Button
        Me.btnEditKCopy2 = New System.Windows.Forms.Button
        Me.btnEditTCopy2 = New System.Windows.Forms.Button
        Me.btnEditKijiLink11 = New System.Windows.Forms.Button
        Me.btnEditKijiLink22 = New System.Windows.Forms.Button
        Me.btnEditKijiKaigyo2 = New System.Windows.Forms.Button
        Me.btnEditKijiReWrite2 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtEditKijiDate2 = New System.Windows.Forms.MaskedTextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtEditKijiTitle2 = New System.Windows.Forms.TextBox
        Me.txtEditKiji2 = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.contextSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.contextCat = New System.Windows.Forms.ToolStripMenuItem
        Me.contextCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.contextPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.contextUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.contextRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.TabReWrite = New System.Windows.Forms.TabPage
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.btnTKCopy = New System.Windows.Forms.Button
        Me.btnEditKPut1 = New System.Windows.Forms.Button
        Me.btnEditTPut1 = New System.Windows.Forms.Button
        Me.btnEditKCopy1 = New System.Windows.Forms.Button
        Me.btnEditTCopy1 = New System.Windows.Forms.Button
        Me.btnEditKijiLink1 = New System.Windows.Forms.Button
        Me.btnEditKijiLink2 = New System.Windows.Forms.Button
        Me.btnEditKijiKaigyo = New System.Windows.Forms.Button
        Me.btnEditKijiReWrite = New System.Windows.Forms.Button
        Me.btnEditKijiDelete = New System.Windows.Forms.Button
        Me.btnEditKijiUpdate = New System.Windows.Forms.Button
        Me.btnEditKijiInsert = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtEditKijiDate = New System.Windows.Forms.MaskedTextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtEditKijiTitle = New System.Windows.Forms.TextBox
        Me.btnEditPreview = New System.Windows.Forms.Button
        Me.btnReSet = New System.Windows.Forms.Button
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.cmbFontSize = New System.Windows.Forms.ToolStripComboBox
        Me.btnFontSize = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmbFontColor = New System.Windows.Forms.ToolStripComboBox
        Me.btnFontColor = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnBold = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnUnderbar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnDelLine = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btnHasen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.cmbBackColor = New System.Windows.Forms.ToolStripComboBox
        Me.btnBackColor = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.txtReplace1 = New System.Windows.Forms.ToolStripTextBox
        Me.txtReplace2 = New System.Windows.Forms.ToolStripTextBox
        Me.btnReplace = New System.Windows.Forms.ToolStripButton
        Me.btnAllReplace = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.txtEditKiji = New System.Windows.Forms.RichTextBox
        Me.TabToukou = New System.Windows.Forms.TabPage
        Me.btnToukouKijiPreview = New System.Windows.Forms.Button
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.lblKijiTitle = New System.Windows.Forms.Label
        Me.txtKijiToukou = New System.Windows.Forms.RichTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblID = New System.Windows.Forms.Label
        Me.lblLoginpass = New System.Windows.Forms.Label
        Me.lblLogInId = New System.Windows.Forms.Label
        Me.lblurl = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblService = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnKakunin = New System.Windows.Forms.Button
        Me.btnToukou = New System.Windows.Forms.Button
        Me.glpToukou2 = New System.Windows.Forms.GroupBox
        Me.lstKijiFolder_Toukou = New System.Windows.Forms.ListBox
        Me.lstKijiFile_Toukou = New System.Windows.Forms.ListBox
        Me.glpToukou1 = New System.Windows.Forms.GroupBox
        Me.lstBlogFile_Toukou = New System.Windows.Forms.ListBox
        Me.lstBlogInf_Toukou = New System.Windows.Forms.ListBox
        Me.TabBlog = New System.Windows.Forms.TabPage
        Me.btnBlogInfUpdate = New System.Windows.Forms.Button
        Me.btnBlogInfInsert = New System.Windows.Forms.Button
        Me.btnSourceKijiLink1 = New System.Windows.Forms.Button
        Me.btnSourceKijiLink2 = New System.Windows.Forms.Button
        Me.btnSourceKijiKaigyo = New System.Windows.Forms.Button
        Me.btnSourceKijiReWrite = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtSourceKijiTitle = New System.Windows.Forms.TextBox
        Me.btnGetEditKiji = New System.Windows.Forms.Button
        Me.btnSourceKijiDelete = New System.Windows.Forms.Button
        Me.btnSourceKijiUpdate = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSourceKijiInsert = New System.Windows.Forms.Button
        Me.btnSourcePreview = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cmbEncTypeAll = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtSourceKijiDate = New System.Windows.Forms.MaskedTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbKeyAll = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnRakutenAll = New System.Windows.Forms.Button
        Me.btnYoutubeAll = New System.Windows.Forms.Button
        Me.btnKijiAll = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmbEncType3 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbKey3 = New System.Windows.Forms.ComboBox
        Me.btnRakuten3 = New System.Windows.Forms.Button
        Me.btnYoutube3 = New System.Windows.Forms.Button
        Me.btnKiji3 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtKeyWord3 = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmbEncType2 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbKey2 = New System.Windows.Forms.ComboBox
        Me.btnRakuten2 = New System.Windows.Forms.Button
        Me.btnYoutube2 = New System.Windows.Forms.Button
        Me.btnKiji2 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtKeyWord2 = New System.Windows.Forms.TextBox
        Me.txtSourceKiji = New System.Windows.Forms.RichTextBox
        Me.glpSort = New System.Windows.Forms.GroupBox
        Me.btnSortReset = New System.Windows.Forms.Button
        Me.btnSortUpdate = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.lstBlog1 = New System.Windows.Forms.ListBox
        Me.TabList = New System.Windows.Forms.TabControl
        Me.TabKijiInf = New System.Windows.Forms.TabPage
        Me.btnKijiAdd = New System.Windows.Forms.Button
        Me.btnKijiEdit = New System.Windows.Forms.Button
        Me.btnKijiView = New System.Windows.Forms.Button
        Me.lstKijiFolder = New System.Windows.Forms.ListBox
        Me.lstKijiFile = New System.Windows.Forms.ListBox
        Me.TabBlogInf = New System.Windows.Forms.TabPage
        Me.lstBlogFile = New System.Windows.Forms.ListBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBlogNewFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBlogOpenFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBlogOpenFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuKijiNewFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKijiOpenFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKijiOpenFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDefault = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReWrite = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.fldOpen = New System.Windows.Forms.FolderBrowserDialog
        Me.fleOpen = New System.Windows.Forms.OpenFileDialog
        Me.fleSave = New System.Windows.Forms.SaveFileDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnSelectToukou = New System.Windows.Forms.Button
        Me.btnSelectClear = New System.Windows.Forms.Button
        Me.btnSelectUpdate = New System.Windows.Forms.Button
        Me.btnSelectReWrite = New System.Windows.Forms.Button
        Me.btnSelectDelete = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.btnSelectInsert = New System.Windows.Forms.Button
        Me.btnSelectPreview = New System.Windows.Forms.Button
        Me.btnSelectKakunin = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.btnAmazon2 = New System.Windows.Forms.Button
        Me.btnRakuten4 = New System.Windows.Forms.Button
        Me.btnYoutube4 = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.btnAmazon1 = New System.Windows.Forms.Button
        Me.btnRakuten1 = New System.Windows.Forms.Button
        Me.btnYoutube1 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbEncType1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbKey1 = New System.Windows.Forms.ComboBox
        Me.btnKiji1 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtKeyWord1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripComboBox3 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.gldBlogInf = New AutoBlog.clsDatagridviewMan
        Me.TabMain.SuspendLayout()
        Me.TabMeru.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabReWrite.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.TabToukou.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.glpToukou2.SuspendLayout()
        Me.glpToukou1.SuspendLayout()
        Me.TabBlog.SuspendLayout()
        Me.TabList.SuspendLayout()
        Me.TabKijiInf.SuspendLayout()
        Me.TabBlogInf.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.gldBlogInf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.TabMeru)
        Me.TabMain.Controls.Add(Me.TabReWrite)
        Me.TabMain.Controls.Add(Me.TabToukou)
        Me.TabMain.Controls.Add(Me.TabBlog)
        Me.TabMain.Controls.Add(Me.TabBlogSort)
        Me.TabMain.Controls.Add(Me.TabKijiSource)
        Me.TabMain.Location = New System.Drawing.Point(350, 50)
        Me.TabMain.Name = "TabMain"
        Me.TabMain.SelectedIndex = 0
        Me.TabMain.Size = New System.Drawing.Size(647, 619)
        Me.TabMain.TabIndex = 2
        Me.TabMain.Tag = "no"
        '
        'TabMeru
        '
        Me.TabMeru.Controls.Add(Me.Label31)
        Me.TabMeru.Controls.Add(Me.Label30)
        Me.TabMeru.Controls.Add(Me.Label29)
        Me.TabMeru.Controls.Add(Me.Label28)
        Me.TabMeru.Controls.Add(Me.Label27)
        Me.TabMeru.Controls.Add(Me.Label26)
        Me.TabMeru.Controls.Add(Me.Label25)
        Me.TabMeru.Controls.Add(Me.Label24)
        Me.TabMeru.Controls.Add(Me.Label23)
        Me.TabMeru.Controls.Add(Me.Label22)
        Me.TabMeru.Controls.Add(Me.Label21)
        Me.TabMeru.Controls.Add(Me.btnEditKPut2)
        Me.TabMeru.Controls.Add(Me.btnEditTPut2)
        Me.TabMeru.Controls.Add(Me.btnEditKCopy2)
        Me.TabMeru.Controls.Add(Me.btnEditTCopy2)
        Me.TabMeru.Controls.Add(Me.btnEditKijiLink11)
        Me.TabMeru.Controls.Add(Me.btnEditKijiLink22)
        Me.TabMeru.Controls.Add(Me.btnEditKijiKaigyo2)
        Me.TabMeru.Controls.Add(Me.btnEditKijiReWrite2)
        Me.TabMeru.Controls.Add(Me.Label19)
        Me.TabMeru.Controls.Add(Me.txtEditKijiDate2)
        Me.TabMeru.Controls.Add(Me.Label20)
        Me.TabMeru.Controls.Add(Me.txtEditKijiTitle2)
        Me.TabMeru.Controls.Add(Me.txtEditKiji2)
        Me.TabMeru.Location = New System.Drawing.Point(4, 21)
        Me.TabMeru.Name = "TabMeru"
        Me.TabMeru.Size = New System.Drawing.Size(639, 594)
        Me.TabMeru.TabIndex = 4
        Me.TabMeru.Text = " ① メルマガ編集 "
        Me.TabMeru.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.Location = New System.Drawing.Point(605, 60)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(18, 12)
        Me.Label31.TabIndex = 86
        Me.Label31.Text = "｜"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(545, 60)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(18, 12)
        Me.Label30.TabIndex = 85
        Me.Label30.Text = "｜"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(485, 60)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(18, 12)
        Me.Label29.TabIndex = 84
        Me.Label29.Text = "｜"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.Location = New System.Drawing.Point(424, 60)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(18, 12)
        Me.Label28.TabIndex = 83
        Me.Label28.Text = "｜"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(365, 60)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(18, 12)
        Me.Label27.TabIndex = 82
        Me.Label27.Text = "｜"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(305, 60)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(18, 12)
        Me.Label26.TabIndex = 81
        Me.Label26.Text = "｜"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(244, 60)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(18, 12)
        Me.Label25.TabIndex = 80
        Me.Label25.Text = "｜"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(184, 60)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(18, 12)
        Me.Label24.TabIndex = 79
        Me.Label24.Text = "｜"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(125, 60)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(18, 12)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "｜"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(64, 60)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(18, 12)
        Me.Label22.TabIndex = 77
        Me.Label22.Text = "｜"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(14, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(629, 12)
        Me.Label21.TabIndex = 76
        Me.Label21.Text = " | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |"
        '
        'btnEditKPut2
        '
        Me.btnEditKPut2.Location = New System.Drawing.Point(517, 9)
        Me.btnEditKPut2.Name = "btnEditKPut2"
        Me.btnEditKPut2.Size = New System.Drawing.Size(116, 25)
        Me.btnEditKPut2.TabIndex = 75
        Me.btnEditKPut2.Text = "記事貼付"
        Me.btnEditKPut2.UseVisualStyleBackColor = True
        Me.btnEditKPut2.Visible = False
        '
        'btnEditTPut2
        '
        Me.btnEditTPut2.Location = New System.Drawing.Point(382, 9)
        Me.btnEditTPut2.Name = "btnEditTPut2"
        Me.btnEditTPut2.Size = New System.Drawing.Size(116, 25)
        Me.btnEditTPut2.TabIndex = 74
        Me.btnEditTPut2.Text = "タイトル貼付"
        Me.btnEditTPut2.UseVisualStyleBackColor = True
        Me.btnEditTPut2.Visible = False
        '
        'btnEditKCopy2
        '
        Me.btnEditKCopy2.Location = New System.Drawing.Point(517, 31)
        Me.btnEditKCopy2.Name = "btnEditKCopy2"
        Me.btnEditKCopy2.Size = New System.Drawing.Size(116, 25)
        Me.btnEditKCopy2.TabIndex = 73
        Me.btnEditKCopy2.Text = "記事コピー"
        Me.btnEditKCopy2.UseVisualStyleBackColor = True
        '
        'btnEditTCopy2
        '
        Me.btnEditTCopy2.Location = New System.Drawing.Point(382, 31)
        Me.btnEditTCopy2.Name = "btnEditTCopy2"
        Me.btnEditTCopy2.Size = New System.Drawing.Size(116, 25)
        Me.btnEditTCopy2.TabIndex = 72
        Me.btnEditTCopy2.Text = "タイトルコピー"
        Me.btnEditTCopy2.UseVisualStyleBackColor = True
        '
        'btnEditKijiLink11
        '
        Me.btnEditKijiLink11.Location = New System.Drawing.Point(147, 561)
        Me.btnEditKijiLink11.Name = "btnEditKijiLink11"
        Me.btnEditKijiLink11.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiLink11.TabIndex = 71
        Me.btnEditKijiLink11.Text = "リンクセット同一ページ"
        Me.btnEditKijiLink11.UseVisualStyleBackColor = True
        '
        'btnEditKijiLink22
        '
        Me.btnEditKijiLink22.Location = New System.Drawing.Point(311, 561)
        Me.btnEditKijiLink22.Name = "btnEditKijiLink22"
        Me.btnEditKijiLink22.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiLink22.TabIndex = 70
        Me.btnEditKijiLink22.Text = "リンクセット別ページ"
        Me.btnEditKijiLink22.UseVisualStyleBackColor = True
        '
        'btnEditKijiKaigyo2
        '
        Me.btnEditKijiKaigyo2.Location = New System.Drawing.Point(475, 561)
        Me.btnEditKijiKaigyo2.Name = "btnEditKijiKaigyo2"
        Me.btnEditKijiKaigyo2.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiKaigyo2.TabIndex = 68
        Me.btnEditKijiKaigyo2.Text = "改行コード  セット"
        Me.btnEditKijiKaigyo2.UseVisualStyleBackColor = True
        Me.btnEditKijiKaigyo2.Visible = False
        '
        'btnEditKijiReWrite2
        '
        Me.btnEditKijiReWrite2.Location = New System.Drawing.Point(54, 561)
        Me.btnEditKijiReWrite2.Name = "btnEditKijiReWrite2"
        Me.btnEditKijiReWrite2.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiReWrite2.TabIndex = 69
        Me.btnEditKijiReWrite2.Text = "リライト"
        Me.btnEditKijiReWrite2.UseVisualStyleBackColor = True
        Me.btnEditKijiReWrite2.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(395, 37)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 65
        Me.Label19.Text = "投稿日時"
        Me.Label19.Visible = False
        '
        'txtEditKijiDate2
        '
        Me.txtEditKijiDate2.Location = New System.Drawing.Point(454, 34)
        Me.txtEditKijiDate2.Mask = "0000/00/00 00:00:00"
        Me.txtEditKijiDate2.Name = "txtEditKijiDate2"
        Me.txtEditKijiDate2.Size = New System.Drawing.Size(134, 19)
        Me.txtEditKijiDate2.TabIndex = 63
        Me.txtEditKijiDate2.ValidatingType = GetType(Date)
        Me.txtEditKijiDate2.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 37)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 12)
        Me.Label20.TabIndex = 64
        Me.Label20.Text = "記事タイトル"
        '
        'txtEditKijiTitle2
        '
        Me.txtEditKijiTitle2.Location = New System.Drawing.Point(95, 34)
        Me.txtEditKijiTitle2.Name = "txtEditKijiTitle2"
        Me.txtEditKijiTitle2.Size = New System.Drawing.Size(280, 19)
        Me.txtEditKijiTitle2.TabIndex = 66
        '
        'txtEditKiji2
        '
        Me.txtEditKiji2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtEditKiji2.Location = New System.Drawing.Point(14, 75)
        Me.txtEditKiji2.Name = "txtEditKiji2"
        Me.txtEditKiji2.Size = New System.Drawing.Size(624, 480)
        Me.txtEditKiji2.TabIndex = 67
        Me.txtEditKiji2.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.contextSelectAll, Me.ToolStripSeparator12, Me.contextCat, Me.contextCopy, Me.contextPaste, Me.ToolStripSeparator11, Me.contextUndo, Me.contextRedo})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(152, 148)
        '
        'contextSelectAll
        '
        Me.contextSelectAll.Name = "contextSelectAll"
        Me.contextSelectAll.Size = New System.Drawing.Size(151, 22)
        Me.contextSelectAll.Text = "全て選択"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(148, 6)
        '
        'contextCat
        '
        Me.contextCat.Name = "contextCat"
        Me.contextCat.Size = New System.Drawing.Size(151, 22)
        Me.contextCat.Text = "切り取り"
        '
        'contextCopy
        '
        Me.contextCopy.Name = "contextCopy"
        Me.contextCopy.Size = New System.Drawing.Size(151, 22)
        Me.contextCopy.Text = "コピー"
        '
        'contextPaste
        '
        Me.contextPaste.Name = "contextPaste"
        Me.contextPaste.Size = New System.Drawing.Size(151, 22)
        Me.contextPaste.Text = "貼り付け"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(148, 6)
        '
        'contextUndo
        '
        Me.contextUndo.Name = "contextUndo"
        Me.contextUndo.Size = New System.Drawing.Size(151, 22)
        Me.contextUndo.Text = "やり直し"
        '
        'contextRedo
        '
        Me.contextRedo.Name = "contextRedo"
        Me.contextRedo.Size = New System.Drawing.Size(151, 22)
        Me.contextRedo.Text = "やり直し前に戻る"
        '
        'TabReWrite
        '
        Me.TabReWrite.Controls.Add(Me.Label32)
        Me.TabReWrite.Controls.Add(Me.Label33)
        Me.TabReWrite.Controls.Add(Me.Label34)
        Me.TabReWrite.Controls.Add(Me.Label35)
        Me.TabReWrite.Controls.Add(Me.Label36)
        Me.TabReWrite.Controls.Add(Me.Label37)
        Me.TabReWrite.Controls.Add(Me.Label38)
        Me.TabReWrite.Controls.Add(Me.Label39)
        Me.TabReWrite.Controls.Add(Me.Label40)
        Me.TabReWrite.Controls.Add(Me.Label41)
        Me.TabReWrite.Controls.Add(Me.Label42)
        Me.TabReWrite.Controls.Add(Me.btnTKCopy)
        Me.TabReWrite.Controls.Add(Me.btnEditKPut1)
        Me.TabReWrite.Controls.Add(Me.btnEditTPut1)
        Me.TabReWrite.Controls.Add(Me.btnEditKCopy1)
        Me.TabReWrite.Controls.Add(Me.btnEditTCopy1)
        Me.TabReWrite.Controls.Add(Me.btnEditKijiLink1)
        Me.TabReWrite.Controls.Add(Me.btnEditKijiLink2)
        Me.TabReWrite.Controls.Add(Me.btnEditKijiKaigyo)
        Me.TabReWrite.Controls.Add(Me.btnEditKijiReWrite)
        Me.TabReWrite.Controls.Add(Me.btnEditKijiDelete)
        Me.TabReWrite.Controls.Add(Me.btnEditKijiUpdate)
        Me.TabReWrite.Controls.Add(Me.btnEditKijiInsert)
        Me.TabReWrite.Controls.Add(Me.Label14)
        Me.TabReWrite.Controls.Add(Me.txtEditKijiDate)
        Me.TabReWrite.Controls.Add(Me.Label13)
        Me.TabReWrite.Controls.Add(Me.txtEditKijiTitle)
        Me.TabReWrite.Controls.Add(Me.btnEditPreview)
        Me.TabReWrite.Controls.Add(Me.btnReSet)
        Me.TabReWrite.Controls.Add(Me.ToolStrip2)
        Me.TabReWrite.Controls.Add(Me.txtEditKiji)
        Me.TabReWrite.Location = New System.Drawing.Point(4, 21)
        Me.TabReWrite.Name = "TabReWrite"
        Me.TabReWrite.Size = New System.Drawing.Size(639, 594)
        Me.TabReWrite.TabIndex = 2
        Me.TabReWrite.Tag = "no"
        Me.TabReWrite.Text = " ② 記事編集　　"
        Me.TabReWrite.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label32.Location = New System.Drawing.Point(605, 76)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(18, 12)
        Me.Label32.TabIndex = 97
        Me.Label32.Text = "｜"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label33.Location = New System.Drawing.Point(545, 76)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(18, 12)
        Me.Label33.TabIndex = 96
        Me.Label33.Text = "｜"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label34.Location = New System.Drawing.Point(485, 76)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(18, 12)
        Me.Label34.TabIndex = 95
        Me.Label34.Text = "｜"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label35.Location = New System.Drawing.Point(424, 76)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(18, 12)
        Me.Label35.TabIndex = 94
        Me.Label35.Text = "｜"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label36.Location = New System.Drawing.Point(365, 76)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(18, 12)
        Me.Label36.TabIndex = 93
        Me.Label36.Text = "｜"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label37.Location = New System.Drawing.Point(305, 76)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(18, 12)
        Me.Label37.TabIndex = 92
        Me.Label37.Text = "｜"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label38.Location = New System.Drawing.Point(244, 76)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(18, 12)
        Me.Label38.TabIndex = 91
        Me.Label38.Text = "｜"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label39.Location = New System.Drawing.Point(184, 76)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(18, 12)
        Me.Label39.TabIndex = 90
        Me.Label39.Text = "｜"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label40.Location = New System.Drawing.Point(125, 76)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(18, 12)
        Me.Label40.TabIndex = 89
        Me.Label40.Text = "｜"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label41.Location = New System.Drawing.Point(64, 76)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(18, 12)
        Me.Label41.TabIndex = 88
        Me.Label41.Text = "｜"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label42.Location = New System.Drawing.Point(14, 76)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(629, 12)
        Me.Label42.TabIndex = 87
        Me.Label42.Text = " | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |"
        '
        'btnTKCopy
        '
        Me.btnTKCopy.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTKCopy.Location = New System.Drawing.Point(3, 561)
        Me.btnTKCopy.Name = "btnTKCopy"
        Me.btnTKCopy.Size = New System.Drawing.Size(135, 25)
        Me.btnTKCopy.TabIndex = 78
        Me.btnTKCopy.Text = "メルマガ編集記事取得"
        Me.btnTKCopy.UseVisualStyleBackColor = True
        '
        'btnEditKPut1
        '
        Me.btnEditKPut1.Location = New System.Drawing.Point(517, 78)
        Me.btnEditKPut1.Name = "btnEditKPut1"
        Me.btnEditKPut1.Size = New System.Drawing.Size(116, 25)
        Me.btnEditKPut1.TabIndex = 77
        Me.btnEditKPut1.Text = "記事貼付"
        Me.btnEditKPut1.UseVisualStyleBackColor = True
        Me.btnEditKPut1.Visible = False
        '
        'btnEditTPut1
        '
        Me.btnEditTPut1.Location = New System.Drawing.Point(382, 78)
        Me.btnEditTPut1.Name = "btnEditTPut1"
        Me.btnEditTPut1.Size = New System.Drawing.Size(116, 25)
        Me.btnEditTPut1.TabIndex = 76
        Me.btnEditTPut1.Text = "タイトル貼付"
        Me.btnEditTPut1.UseVisualStyleBackColor = True
        Me.btnEditTPut1.Visible = False
        '
        'btnEditKCopy1
        '
        Me.btnEditKCopy1.Location = New System.Drawing.Point(517, 46)
        Me.btnEditKCopy1.Name = "btnEditKCopy1"
        Me.btnEditKCopy1.Size = New System.Drawing.Size(116, 25)
        Me.btnEditKCopy1.TabIndex = 64
        Me.btnEditKCopy1.Text = "記事コピー"
        Me.btnEditKCopy1.UseVisualStyleBackColor = True
        '
        'btnEditTCopy1
        '
        Me.btnEditTCopy1.Location = New System.Drawing.Point(382, 46)
        Me.btnEditTCopy1.Name = "btnEditTCopy1"
        Me.btnEditTCopy1.Size = New System.Drawing.Size(116, 25)
        Me.btnEditTCopy1.TabIndex = 63
        Me.btnEditTCopy1.Text = "タイトルコピー"
        Me.btnEditTCopy1.UseVisualStyleBackColor = True
        '
        'btnEditKijiLink1
        '
        Me.btnEditKijiLink1.Location = New System.Drawing.Point(144, 561)
        Me.btnEditKijiLink1.Name = "btnEditKijiLink1"
        Me.btnEditKijiLink1.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiLink1.TabIndex = 62
        Me.btnEditKijiLink1.Text = "リンクセット同一ページ"
        Me.btnEditKijiLink1.UseVisualStyleBackColor = True
        '
        'btnEditKijiLink2
        '
        Me.btnEditKijiLink2.Location = New System.Drawing.Point(308, 561)
        Me.btnEditKijiLink2.Name = "btnEditKijiLink2"
        Me.btnEditKijiLink2.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiLink2.TabIndex = 61
        Me.btnEditKijiLink2.Text = "リンクセット別ページ"
        Me.btnEditKijiLink2.UseVisualStyleBackColor = True
        '
        'btnEditKijiKaigyo
        '
        Me.btnEditKijiKaigyo.Location = New System.Drawing.Point(472, 561)
        Me.btnEditKijiKaigyo.Name = "btnEditKijiKaigyo"
        Me.btnEditKijiKaigyo.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiKaigyo.TabIndex = 52
        Me.btnEditKijiKaigyo.Text = "改行コード  セット"
        Me.btnEditKijiKaigyo.UseVisualStyleBackColor = True
        '
        'btnEditKijiReWrite
        '
        Me.btnEditKijiReWrite.Location = New System.Drawing.Point(52, 561)
        Me.btnEditKijiReWrite.Name = "btnEditKijiReWrite"
        Me.btnEditKijiReWrite.Size = New System.Drawing.Size(158, 25)
        Me.btnEditKijiReWrite.TabIndex = 58
        Me.btnEditKijiReWrite.Text = "リライト"
        Me.btnEditKijiReWrite.UseVisualStyleBackColor = True
        Me.btnEditKijiReWrite.Visible = False
        '
        'btnEditKijiDelete
        '
        Me.btnEditKijiDelete.Location = New System.Drawing.Point(216, 561)
        Me.btnEditKijiDelete.Name = "btnEditKijiDelete"
        Me.btnEditKijiDelete.Size = New System.Drawing.Size(50, 25)
        Me.btnEditKijiDelete.TabIndex = 55
        Me.btnEditKijiDelete.Text = "削除"
        Me.btnEditKijiDelete.UseVisualStyleBackColor = True
        Me.btnEditKijiDelete.Visible = False
        '
        'btnEditKijiUpdate
        '
        Me.btnEditKijiUpdate.Location = New System.Drawing.Point(12, 561)
        Me.btnEditKijiUpdate.Name = "btnEditKijiUpdate"
        Me.btnEditKijiUpdate.Size = New System.Drawing.Size(75, 25)
        Me.btnEditKijiUpdate.TabIndex = 53
        Me.btnEditKijiUpdate.Text = "上書き保存"
        Me.btnEditKijiUpdate.UseVisualStyleBackColor = True
        Me.btnEditKijiUpdate.Visible = False
        '
        'btnEditKijiInsert
        '
        Me.btnEditKijiInsert.Location = New System.Drawing.Point(92, 561)
        Me.btnEditKijiInsert.Name = "btnEditKijiInsert"
        Me.btnEditKijiInsert.Size = New System.Drawing.Size(118, 25)
        Me.btnEditKijiInsert.TabIndex = 54
        Me.btnEditKijiInsert.Text = "名前を付けて保存"
        Me.btnEditKijiInsert.UseVisualStyleBackColor = True
        Me.btnEditKijiInsert.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(393, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "投稿日時"
        Me.Label14.Visible = False
        '
        'txtEditKijiDate
        '
        Me.txtEditKijiDate.Location = New System.Drawing.Point(452, 49)
        Me.txtEditKijiDate.Mask = "0000/00/00 00:00:00"
        Me.txtEditKijiDate.Name = "txtEditKijiDate"
        Me.txtEditKijiDate.Size = New System.Drawing.Size(134, 19)
        Me.txtEditKijiDate.TabIndex = 46
        Me.txtEditKijiDate.ValidatingType = GetType(Date)
        Me.txtEditKijiDate.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 52)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 12)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "記事タイトル"
        '
        'txtEditKijiTitle
        '
        Me.txtEditKijiTitle.Location = New System.Drawing.Point(93, 49)
        Me.txtEditKijiTitle.Name = "txtEditKijiTitle"
        Me.txtEditKijiTitle.Size = New System.Drawing.Size(280, 19)
        Me.txtEditKijiTitle.TabIndex = 50
        '
        'btnEditPreview
        '
        Me.btnEditPreview.Location = New System.Drawing.Point(448, 561)
        Me.btnEditPreview.Name = "btnEditPreview"
        Me.btnEditPreview.Size = New System.Drawing.Size(102, 25)
        Me.btnEditPreview.TabIndex = 57
        Me.btnEditPreview.Text = "記事の確認"
        Me.btnEditPreview.UseVisualStyleBackColor = True
        Me.btnEditPreview.Visible = False
        '
        'btnReSet
        '
        Me.btnReSet.Location = New System.Drawing.Point(337, 561)
        Me.btnReSet.Name = "btnReSet"
        Me.btnReSet.Size = New System.Drawing.Size(106, 25)
        Me.btnReSet.TabIndex = 56
        Me.btnReSet.Text = "取得記事を取得"
        Me.btnReSet.UseVisualStyleBackColor = True
        Me.btnReSet.Visible = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmbFontSize, Me.btnFontSize, Me.ToolStripSeparator2, Me.cmbFontColor, Me.btnFontColor, Me.ToolStripSeparator1, Me.btnBold, Me.ToolStripSeparator3, Me.btnUnderbar, Me.ToolStripSeparator4, Me.btnDelLine, Me.ToolStripSeparator5, Me.btnHasen, Me.ToolStripSeparator6, Me.cmbBackColor, Me.btnBackColor, Me.ToolStripSeparator10, Me.txtReplace1, Me.txtReplace2, Me.btnReplace, Me.btnAllReplace, Me.ToolStripSeparator9})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(639, 69)
        Me.ToolStrip2.Stretch = True
        Me.ToolStrip2.TabIndex = 49
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'cmbFontSize
        '
        Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontSize.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(75, 19)
        '
        'btnFontSize
        '
        Me.btnFontSize.BackColor = System.Drawing.SystemColors.Control
        Me.btnFontSize.Checked = True
        Me.btnFontSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnFontSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFontSize.Image = CType(resources.GetObject("btnFontSize.Image"), System.Drawing.Image)
        Me.btnFontSize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFontSize.Name = "btnFontSize"
        Me.btnFontSize.Size = New System.Drawing.Size(62, 16)
        Me.btnFontSize.Text = "文字サイズ"
        Me.btnFontSize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'cmbFontColor
        '
        Me.cmbFontColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontColor.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFontColor.Name = "cmbFontColor"
        Me.cmbFontColor.Size = New System.Drawing.Size(75, 19)
        '
        'btnFontColor
        '
        Me.btnFontColor.Checked = True
        Me.btnFontColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFontColor.Image = CType(resources.GetObject("btnFontColor.Image"), System.Drawing.Image)
        Me.btnFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFontColor.Name = "btnFontColor"
        Me.btnFontColor.Size = New System.Drawing.Size(45, 16)
        Me.btnFontColor.Text = "文字色"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'btnBold
        '
        Me.btnBold.Checked = True
        Me.btnBold.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnBold.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBold.Image = CType(resources.GetObject("btnBold.Image"), System.Drawing.Image)
        Me.btnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBold.Name = "btnBold"
        Me.btnBold.Size = New System.Drawing.Size(37, 17)
        Me.btnBold.Text = "太字"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'btnUnderbar
        '
        Me.btnUnderbar.Checked = True
        Me.btnUnderbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnUnderbar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnUnderbar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnderbar.Image = CType(resources.GetObject("btnUnderbar.Image"), System.Drawing.Image)
        Me.btnUnderbar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUnderbar.Name = "btnUnderbar"
        Me.btnUnderbar.Size = New System.Drawing.Size(35, 17)
        Me.btnUnderbar.Text = "下線"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 23)
        '
        'btnDelLine
        '
        Me.btnDelLine.Checked = True
        Me.btnDelLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnDelLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnDelLine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelLine.Image = CType(resources.GetObject("btnDelLine.Image"), System.Drawing.Image)
        Me.btnDelLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelLine.Name = "btnDelLine"
        Me.btnDelLine.Size = New System.Drawing.Size(35, 17)
        Me.btnDelLine.Text = "取消"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 23)
        '
        'btnHasen
        '
        Me.btnHasen.Checked = True
        Me.btnHasen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnHasen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnHasen.Image = CType(resources.GetObject("btnHasen.Image"), System.Drawing.Image)
        Me.btnHasen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHasen.Name = "btnHasen"
        Me.btnHasen.Size = New System.Drawing.Size(33, 16)
        Me.btnHasen.Text = "破線"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 23)
        '
        'cmbBackColor
        '
        Me.cmbBackColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBackColor.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBackColor.Name = "cmbBackColor"
        Me.cmbBackColor.Size = New System.Drawing.Size(75, 19)
        '
        'btnBackColor
        '
        Me.btnBackColor.Checked = True
        Me.btnBackColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnBackColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnBackColor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackColor.Image = CType(resources.GetObject("btnBackColor.Image"), System.Drawing.Image)
        Me.btnBackColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(47, 17)
        Me.btnBackColor.Text = "背景色"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Margin = New System.Windows.Forms.Padding(10, 0, 30, 0)
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 23)
        '
        'txtReplace1
        '
        Me.txtReplace1.AutoSize = False
        Me.txtReplace1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReplace1.Name = "txtReplace1"
        Me.txtReplace1.Size = New System.Drawing.Size(100, 18)
        '
        'txtReplace2
        '
        Me.txtReplace2.AutoSize = False
        Me.txtReplace2.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReplace2.Name = "txtReplace2"
        Me.txtReplace2.Size = New System.Drawing.Size(100, 18)
        '
        'btnReplace
        '
        Me.btnReplace.Checked = True
        Me.btnReplace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnReplace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnReplace.Image = CType(resources.GetObject("btnReplace.Image"), System.Drawing.Image)
        Me.btnReplace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(33, 16)
        Me.btnReplace.Text = "置換"
        '
        'btnAllReplace
        '
        Me.btnAllReplace.Checked = True
        Me.btnAllReplace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnAllReplace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAllReplace.Image = CType(resources.GetObject("btnAllReplace.Image"), System.Drawing.Image)
        Me.btnAllReplace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAllReplace.Name = "btnAllReplace"
        Me.btnAllReplace.Size = New System.Drawing.Size(57, 16)
        Me.btnAllReplace.Text = "一括置換"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Margin = New System.Windows.Forms.Padding(10, 0, 300, 0)
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 23)
        '
        'txtEditKiji
        '
        Me.txtEditKiji.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtEditKiji.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtEditKiji.Location = New System.Drawing.Point(12, 91)
        Me.txtEditKiji.Name = "txtEditKiji"
        Me.txtEditKiji.Size = New System.Drawing.Size(624, 464)
        Me.txtEditKiji.TabIndex = 51
        Me.txtEditKiji.Text = ""
        '
        'TabToukou
        '
        Me.TabToukou.Controls.Add(Me.btnToukouKijiPreview)
        Me.TabToukou.Controls.Add(Me.GroupBox10)
        Me.TabToukou.Controls.Add(Me.btnKakunin)
        Me.TabToukou.Controls.Add(Me.btnToukou)
        Me.TabToukou.Controls.Add(Me.glpToukou2)
        Me.TabToukou.Controls.Add(Me.glpToukou1)
        Me.TabToukou.Location = New System.Drawing.Point(4, 21)
        Me.TabToukou.Name = "TabToukou"
        Me.TabToukou.Padding = New System.Windows.Forms.Padding(3)
        Me.TabToukou.Size = New System.Drawing.Size(639, 594)
        Me.TabToukou.TabIndex = 3
        Me.TabToukou.Tag = "no"
        Me.TabToukou.Text = " ③ 記事投稿　　"
        Me.TabToukou.UseVisualStyleBackColor = True
        '
        'btnToukouKijiPreview
        '
        Me.btnToukouKijiPreview.Location = New System.Drawing.Point(276, 405)
        Me.btnToukouKijiPreview.Name = "btnToukouKijiPreview"
        Me.btnToukouKijiPreview.Size = New System.Drawing.Size(102, 25)
        Me.btnToukouKijiPreview.TabIndex = 65
        Me.btnToukouKijiPreview.Text = "記事の確認"
        Me.btnToukouKijiPreview.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.lblKijiTitle)
        Me.GroupBox10.Controls.Add(Me.txtKijiToukou)
        Me.GroupBox10.Controls.Add(Me.Label9)
        Me.GroupBox10.Controls.Add(Me.lblID)
        Me.GroupBox10.Controls.Add(Me.lblLoginpass)
        Me.GroupBox10.Controls.Add(Me.lblLogInId)
        Me.GroupBox10.Controls.Add(Me.lblurl)
        Me.GroupBox10.Controls.Add(Me.lblTitle)
        Me.GroupBox10.Controls.Add(Me.lblService)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 211)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(633, 188)
        Me.GroupBox10.TabIndex = 61
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "現在選択されている投稿情報"
        '
        'lblKijiTitle
        '
        Me.lblKijiTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKijiTitle.Location = New System.Drawing.Point(300, 48)
        Me.lblKijiTitle.Name = "lblKijiTitle"
        Me.lblKijiTitle.Size = New System.Drawing.Size(328, 14)
        Me.lblKijiTitle.TabIndex = 40
        '
        'txtKijiToukou
        '
        Me.txtKijiToukou.Location = New System.Drawing.Point(300, 69)
        Me.txtKijiToukou.Name = "txtKijiToukou"
        Me.txtKijiToukou.ReadOnly = True
        Me.txtKijiToukou.Size = New System.Drawing.Size(328, 101)
        Me.txtKijiToukou.TabIndex = 38
        Me.txtKijiToukou.TabStop = False
        Me.txtKijiToukou.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(300, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "記事情報"
        '
        'lblID
        '
        Me.lblID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblID.Location = New System.Drawing.Point(19, 111)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(270, 14)
        Me.lblID.TabIndex = 37
        Me.lblID.Text = "ブログID"
        '
        'lblLoginpass
        '
        Me.lblLoginpass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLoginpass.Location = New System.Drawing.Point(19, 153)
        Me.lblLoginpass.Name = "lblLoginpass"
        Me.lblLoginpass.Size = New System.Drawing.Size(270, 14)
        Me.lblLoginpass.TabIndex = 36
        Me.lblLoginpass.Text = "ログインパスワード"
        '
        'lblLogInId
        '
        Me.lblLogInId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLogInId.Location = New System.Drawing.Point(19, 132)
        Me.lblLogInId.Name = "lblLogInId"
        Me.lblLogInId.Size = New System.Drawing.Size(270, 14)
        Me.lblLogInId.TabIndex = 35
        Me.lblLogInId.Text = "ログインID"
        '
        'lblurl
        '
        Me.lblurl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblurl.Location = New System.Drawing.Point(19, 90)
        Me.lblurl.Name = "lblurl"
        Me.lblurl.Size = New System.Drawing.Size(270, 14)
        Me.lblurl.TabIndex = 34
        Me.lblurl.Text = "URL"
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Location = New System.Drawing.Point(19, 69)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(270, 14)
        Me.lblTitle.TabIndex = 33
        Me.lblTitle.Text = "タイトル"
        '
        'lblService
        '
        Me.lblService.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblService.Location = New System.Drawing.Point(19, 48)
        Me.lblService.Name = "lblService"
        Me.lblService.Size = New System.Drawing.Size(270, 14)
        Me.lblService.TabIndex = 32
        Me.lblService.Text = "サービス元"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 12)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "投稿ブログ情報"
        '
        'btnKakunin
        '
        Me.btnKakunin.Location = New System.Drawing.Point(384, 405)
        Me.btnKakunin.Name = "btnKakunin"
        Me.btnKakunin.Size = New System.Drawing.Size(120, 25)
        Me.btnKakunin.TabIndex = 66
        Me.btnKakunin.Text = "投稿先の確認"
        Me.btnKakunin.UseVisualStyleBackColor = True
        '
        'btnToukou
        '
        Me.btnToukou.Location = New System.Drawing.Point(510, 405)
        Me.btnToukou.Name = "btnToukou"
        Me.btnToukou.Size = New System.Drawing.Size(120, 25)
        Me.btnToukou.TabIndex = 67
        Me.btnToukou.Text = "記事投稿"
        Me.btnToukou.UseVisualStyleBackColor = True
        '
        'glpToukou2
        '
        Me.glpToukou2.Controls.Add(Me.lstKijiFolder_Toukou)
        Me.glpToukou2.Controls.Add(Me.lstKijiFile_Toukou)
        Me.glpToukou2.Location = New System.Drawing.Point(3, 113)
        Me.glpToukou2.Name = "glpToukou2"
        Me.glpToukou2.Size = New System.Drawing.Size(633, 92)
        Me.glpToukou2.TabIndex = 47
        Me.glpToukou2.TabStop = False
        Me.glpToukou2.Text = "記事の選択"
        '
        'lstKijiFolder_Toukou
        '
        Me.lstKijiFolder_Toukou.FormattingEnabled = True
        Me.lstKijiFolder_Toukou.ItemHeight = 12
        Me.lstKijiFolder_Toukou.Location = New System.Drawing.Point(19, 18)
        Me.lstKijiFolder_Toukou.Name = "lstKijiFolder_Toukou"
        Me.lstKijiFolder_Toukou.Size = New System.Drawing.Size(200, 64)
        Me.lstKijiFolder_Toukou.TabIndex = 61
        '
        'lstKijiFile_Toukou
        '
        Me.lstKijiFile_Toukou.FormattingEnabled = True
        Me.lstKijiFile_Toukou.ItemHeight = 12
        Me.lstKijiFile_Toukou.Location = New System.Drawing.Point(225, 18)
        Me.lstKijiFile_Toukou.Name = "lstKijiFile_Toukou"
        Me.lstKijiFile_Toukou.Size = New System.Drawing.Size(405, 64)
        Me.lstKijiFile_Toukou.TabIndex = 62
        '
        'glpToukou1
        '
        Me.glpToukou1.Controls.Add(Me.lstBlogFile_Toukou)
        Me.glpToukou1.Controls.Add(Me.lstBlogInf_Toukou)
        Me.glpToukou1.Location = New System.Drawing.Point(3, 18)
        Me.glpToukou1.Name = "glpToukou1"
        Me.glpToukou1.Size = New System.Drawing.Size(633, 89)
        Me.glpToukou1.TabIndex = 46
        Me.glpToukou1.TabStop = False
        Me.glpToukou1.Text = "投稿ブログ情報の選択"
        '
        'lstBlogFile_Toukou
        '
        Me.lstBlogFile_Toukou.FormattingEnabled = True
        Me.lstBlogFile_Toukou.ItemHeight = 12
        Me.lstBlogFile_Toukou.Location = New System.Drawing.Point(19, 18)
        Me.lstBlogFile_Toukou.Name = "lstBlogFile_Toukou"
        Me.lstBlogFile_Toukou.Size = New System.Drawing.Size(200, 64)
        Me.lstBlogFile_Toukou.TabIndex = 59
        '
        'lstBlogInf_Toukou
        '
        Me.lstBlogInf_Toukou.FormattingEnabled = True
        Me.lstBlogInf_Toukou.ItemHeight = 12
        Me.lstBlogInf_Toukou.Location = New System.Drawing.Point(225, 18)
        Me.lstBlogInf_Toukou.Name = "lstBlogInf_Toukou"
        Me.lstBlogInf_Toukou.Size = New System.Drawing.Size(405, 64)
        Me.lstBlogInf_Toukou.TabIndex = 60
        '
        'TabBlog
        '
        Me.TabBlog.Controls.Add(Me.btnBlogInfUpdate)
        Me.TabBlog.Controls.Add(Me.btnBlogInfInsert)
        Me.TabBlog.Controls.Add(Me.gldBlogInf)
        Me.TabBlog.Location = New System.Drawing.Point(4, 21)
        Me.TabBlog.Name = "TabBlog"
        Me.TabBlog.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBlog.Size = New System.Drawing.Size(639, 594)
        Me.TabBlog.TabIndex = 0
        Me.TabBlog.Tag = "no"
        Me.TabBlog.Text = " ④ ブログ登録　　"
        Me.TabBlog.UseVisualStyleBackColor = True
        '
        'btnBlogInfUpdate
        '
        Me.btnBlogInfUpdate.Location = New System.Drawing.Point(12, 561)
        Me.btnBlogInfUpdate.Name = "btnBlogInfUpdate"
        Me.btnBlogInfUpdate.Size = New System.Drawing.Size(75, 25)
        Me.btnBlogInfUpdate.TabIndex = 9
        Me.btnBlogInfUpdate.Text = "上書き保存"
        Me.btnBlogInfUpdate.UseVisualStyleBackColor = True
        Me.btnBlogInfUpdate.Visible = False
        '
        'btnBlogInfInsert
        '
        Me.btnBlogInfInsert.Location = New System.Drawing.Point(93, 561)
        Me.btnBlogInfInsert.Name = "btnBlogInfInsert"
        Me.btnBlogInfInsert.Size = New System.Drawing.Size(118, 25)
        Me.btnBlogInfInsert.TabIndex = 10
        Me.btnBlogInfInsert.Text = "名前を付けて保存"
        Me.btnBlogInfInsert.UseVisualStyleBackColor = True
        Me.btnBlogInfInsert.Visible = False
        '
        'btnSourceKijiLink1
        '
        Me.btnSourceKijiLink1.Location = New System.Drawing.Point(144, 561)
        Me.btnSourceKijiLink1.Name = "btnSourceKijiLink1"
        Me.btnSourceKijiLink1.Size = New System.Drawing.Size(158, 25)
        Me.btnSourceKijiLink1.TabIndex = 15
        Me.btnSourceKijiLink1.Text = "リンクセット同一ページ"
        Me.btnSourceKijiLink1.UseVisualStyleBackColor = True
        '
        'btnSourceKijiLink2
        '
        Me.btnSourceKijiLink2.Location = New System.Drawing.Point(308, 561)
        Me.btnSourceKijiLink2.Name = "btnSourceKijiLink2"
        Me.btnSourceKijiLink2.Size = New System.Drawing.Size(158, 25)
        Me.btnSourceKijiLink2.TabIndex = 16
        Me.btnSourceKijiLink2.Text = "リンクセット別ページ"
        Me.btnSourceKijiLink2.UseVisualStyleBackColor = True
        '
        'btnSourceKijiKaigyo
        '
        Me.btnSourceKijiKaigyo.Location = New System.Drawing.Point(472, 561)
        Me.btnSourceKijiKaigyo.Name = "btnSourceKijiKaigyo"
        Me.btnSourceKijiKaigyo.Size = New System.Drawing.Size(158, 25)
        Me.btnSourceKijiKaigyo.TabIndex = 17
        Me.btnSourceKijiKaigyo.Text = "改行コード  セット"
        Me.btnSourceKijiKaigyo.UseVisualStyleBackColor = True
        '
        'btnSourceKijiReWrite
        '
        Me.btnSourceKijiReWrite.Location = New System.Drawing.Point(12, 561)
        Me.btnSourceKijiReWrite.Name = "btnSourceKijiReWrite"
        Me.btnSourceKijiReWrite.Size = New System.Drawing.Size(126, 25)
        Me.btnSourceKijiReWrite.TabIndex = 14
        Me.btnSourceKijiReWrite.Text = "リライト"
        Me.btnSourceKijiReWrite.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 113)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "記事タイトル"
        '
        'txtSourceKijiTitle
        '
        Me.txtSourceKijiTitle.Location = New System.Drawing.Point(93, 110)
        Me.txtSourceKijiTitle.Name = "txtSourceKijiTitle"
        Me.txtSourceKijiTitle.Size = New System.Drawing.Size(280, 19)
        Me.txtSourceKijiTitle.TabIndex = 4
        '
        'btnGetEditKiji
        '
        Me.btnGetEditKiji.Location = New System.Drawing.Point(432, 530)
        Me.btnGetEditKiji.Name = "btnGetEditKiji"
        Me.btnGetEditKiji.Size = New System.Drawing.Size(90, 25)
        Me.btnGetEditKiji.TabIndex = 13
        Me.btnGetEditKiji.Text = "変更反映"
        Me.btnGetEditKiji.UseVisualStyleBackColor = True
        '
        'btnSourceKijiDelete
        '
        Me.btnSourceKijiDelete.Location = New System.Drawing.Point(215, 530)
        Me.btnSourceKijiDelete.Name = "btnSourceKijiDelete"
        Me.btnSourceKijiDelete.Size = New System.Drawing.Size(50, 25)
        Me.btnSourceKijiDelete.TabIndex = 10
        Me.btnSourceKijiDelete.Text = "削除"
        Me.btnSourceKijiDelete.UseVisualStyleBackColor = True
        '
        'btnSourceKijiUpdate
        '
        Me.btnSourceKijiUpdate.Location = New System.Drawing.Point(12, 530)
        Me.btnSourceKijiUpdate.Name = "btnSourceKijiUpdate"
        Me.btnSourceKijiUpdate.Size = New System.Drawing.Size(75, 25)
        Me.btnSourceKijiUpdate.TabIndex = 8
        Me.btnSourceKijiUpdate.Text = "上書き保存"
        Me.btnSourceKijiUpdate.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(270, 530)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(50, 25)
        Me.btnClear.TabIndex = 11
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSourceKijiInsert
        '
        Me.btnSourceKijiInsert.Location = New System.Drawing.Point(92, 530)
        Me.btnSourceKijiInsert.Name = "btnSourceKijiInsert"
        Me.btnSourceKijiInsert.Size = New System.Drawing.Size(118, 25)
        Me.btnSourceKijiInsert.TabIndex = 9
        Me.btnSourceKijiInsert.Text = "名前を付けて保存"
        Me.btnSourceKijiInsert.UseVisualStyleBackColor = True
        '
        'TabKijiSource
        '
        Me.TabKijiSource.Controls.Add(Me.GroupBox4)
        Me.TabKijiSource.Controls.Add(Me.GroupBox5)
        Me.TabKijiSource.Controls.Add(Me.GroupBox6)
        Me.TabKijiSource.Controls.Add(Me.Label10)
        Me.TabKijiSource.Controls.Add(Me.txtSourceKijiTitle)
        Me.TabKijiSource.Controls.Add(Me.Label12)
        Me.TabKijiSource.Controls.Add(Me.txtSourceKijiDate)
        Me.TabKijiSource.Controls.Add(Me.txtSourceKiji)
        Me.TabKijiSource.Controls.Add(Me.btnSourceKijiUpdate)
        Me.TabKijiSource.Controls.Add(Me.btnSourceKijiInsert)
        Me.TabKijiSource.Controls.Add(Me.btnSourceKijiDelete)
        Me.TabKijiSource.Controls.Add(Me.btnClear)
        Me.TabKijiSource.Controls.Add(Me.btnSourcePreview)
        Me.TabKijiSource.Controls.Add(Me.btnGetEditKiji)
        Me.TabKijiSource.Controls.Add(Me.btnSourceKijiReWrite)
        Me.TabKijiSource.Controls.Add(Me.btnSourceKijiLink1)
        Me.TabKijiSource.Controls.Add(Me.btnSourceKijiLink2)
        Me.TabKijiSource.Controls.Add(Me.btnSourceKijiKaigyo)
        Me.TabKijiSource.Location = New System.Drawing.Point(4, 21)
        Me.TabKijiSource.Name = "TabKijiSource"
        Me.TabKijiSource.Padding = New System.Windows.Forms.Padding(3)
        Me.TabKijiSource.Size = New System.Drawing.Size(639, 594)
        Me.TabKijiSource.TabIndex = 6
        Me.TabKijiSource.Tag = "no"
        Me.TabKijiSource.Text = " ⑥ 取得記事　　"
        Me.TabKijiSource.UseVisualStyleBackColor = True
        '
        'btnSourcePreview
        '
        Me.btnSourcePreview.Location = New System.Drawing.Point(325, 530)
        Me.btnSourcePreview.Name = "btnSourcePreview"
        Me.btnSourcePreview.Size = New System.Drawing.Size(102, 25)
        Me.btnSourcePreview.TabIndex = 12
        Me.btnSourcePreview.Text = "記事の確認"
        Me.btnSourcePreview.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.cmbKeyAll)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.cmbEncTypeAll)
        Me.GroupBox6.Controls.Add(Me.btnKijiAll)
        Me.GroupBox6.Controls.Add(Me.btnYoutubeAll)
        Me.GroupBox6.Controls.Add(Me.btnRakutenAll)
        Me.GroupBox6.Location = New System.Drawing.Point(427, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(208, 98)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "キーワード１～３"
        '
        'cmbEncTypeAll
        '
        Me.cmbEncTypeAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncTypeAll.FormattingEnabled = True
        Me.cmbEncTypeAll.Location = New System.Drawing.Point(80, 39)
        Me.cmbEncTypeAll.Name = "cmbEncTypeAll"
        Me.cmbEncTypeAll.Size = New System.Drawing.Size(85, 20)
        Me.cmbEncTypeAll.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(393, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "投稿日時"
        '
        'txtSourceKijiDate
        '
        Me.txtSourceKijiDate.Location = New System.Drawing.Point(452, 110)
        Me.txtSourceKijiDate.Mask = "0000/00/00 00:00:00"
        Me.txtSourceKijiDate.Name = "txtSourceKijiDate"
        Me.txtSourceKijiDate.Size = New System.Drawing.Size(134, 19)
        Me.txtSourceKijiDate.TabIndex = 6
        Me.txtSourceKijiDate.ValidatingType = GetType(Date)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "取得件数:"
        '
        'cmbKeyAll
        '
        Me.cmbKeyAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeyAll.FormattingEnabled = True
        Me.cmbKeyAll.Location = New System.Drawing.Point(80, 15)
        Me.cmbKeyAll.Name = "cmbKeyAll"
        Me.cmbKeyAll.Size = New System.Drawing.Size(40, 20)
        Me.cmbKeyAll.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "文字コード:"
        '
        'btnRakutenAll
        '
        Me.btnRakutenAll.Location = New System.Drawing.Point(144, 66)
        Me.btnRakutenAll.Name = "btnRakutenAll"
        Me.btnRakutenAll.Size = New System.Drawing.Size(58, 25)
        Me.btnRakutenAll.TabIndex = 7
        Me.btnRakutenAll.Text = "楽天"
        Me.btnRakutenAll.UseVisualStyleBackColor = True
        '
        'btnYoutubeAll
        '
        Me.btnYoutubeAll.Location = New System.Drawing.Point(72, 66)
        Me.btnYoutubeAll.Name = "btnYoutubeAll"
        Me.btnYoutubeAll.Size = New System.Drawing.Size(68, 25)
        Me.btnYoutubeAll.TabIndex = 6
        Me.btnYoutubeAll.Text = "YOUTUBE"
        Me.btnYoutubeAll.UseVisualStyleBackColor = True
        '
        'btnKijiAll
        '
        Me.btnKijiAll.Location = New System.Drawing.Point(6, 66)
        Me.btnKijiAll.Name = "btnKijiAll"
        Me.btnKijiAll.Size = New System.Drawing.Size(62, 25)
        Me.btnKijiAll.TabIndex = 5
        Me.btnKijiAll.Text = "記事取得"
        Me.btnKijiAll.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.txtKeyWord3)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.cmbKey3)
        Me.GroupBox5.Controls.Add(Me.cmbEncType3)
        Me.GroupBox5.Controls.Add(Me.btnKiji3)
        Me.GroupBox5.Controls.Add(Me.btnYoutube3)
        Me.GroupBox5.Controls.Add(Me.btnRakuten3)
        Me.GroupBox5.Location = New System.Drawing.Point(215, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(208, 98)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "キーワード３"
        '
        'cmbEncType3
        '
        Me.cmbEncType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncType3.FormattingEnabled = True
        Me.cmbEncType3.Location = New System.Drawing.Point(124, 39)
        Me.cmbEncType3.Name = "cmbEncType3"
        Me.cmbEncType3.Size = New System.Drawing.Size(78, 20)
        Me.cmbEncType3.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "取得件数:"
        '
        'cmbKey3
        '
        Me.cmbKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKey3.FormattingEnabled = True
        Me.cmbKey3.Location = New System.Drawing.Point(80, 39)
        Me.cmbKey3.Name = "cmbKey3"
        Me.cmbKey3.Size = New System.Drawing.Size(40, 20)
        Me.cmbKey3.TabIndex = 3
        '
        'btnRakuten3
        '
        Me.btnRakuten3.Location = New System.Drawing.Point(144, 66)
        Me.btnRakuten3.Name = "btnRakuten3"
        Me.btnRakuten3.Size = New System.Drawing.Size(58, 25)
        Me.btnRakuten3.TabIndex = 7
        Me.btnRakuten3.Text = "楽天"
        Me.btnRakuten3.UseVisualStyleBackColor = True
        '
        'btnYoutube3
        '
        Me.btnYoutube3.Location = New System.Drawing.Point(72, 66)
        Me.btnYoutube3.Name = "btnYoutube3"
        Me.btnYoutube3.Size = New System.Drawing.Size(68, 25)
        Me.btnYoutube3.TabIndex = 6
        Me.btnYoutube3.Text = "YOUTUBE"
        Me.btnYoutube3.UseVisualStyleBackColor = True
        '
        'btnKiji3
        '
        Me.btnKiji3.Location = New System.Drawing.Point(6, 66)
        Me.btnKiji3.Name = "btnKiji3"
        Me.btnKiji3.Size = New System.Drawing.Size(62, 25)
        Me.btnKiji3.TabIndex = 5
        Me.btnKiji3.Text = "記事取得"
        Me.btnKiji3.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "キーワード:"
        '
        'txtKeyWord3
        '
        Me.txtKeyWord3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKeyWord3.Location = New System.Drawing.Point(80, 15)
        Me.txtKeyWord3.Name = "txtKeyWord3"
        Me.txtKeyWord3.Size = New System.Drawing.Size(122, 19)
        Me.txtKeyWord3.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txtKeyWord2)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.cmbKey2)
        Me.GroupBox4.Controls.Add(Me.cmbEncType2)
        Me.GroupBox4.Controls.Add(Me.btnKiji2)
        Me.GroupBox4.Controls.Add(Me.btnYoutube2)
        Me.GroupBox4.Controls.Add(Me.btnRakuten2)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(208, 98)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "キーワード２"
        '
        'cmbEncType2
        '
        Me.cmbEncType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncType2.FormattingEnabled = True
        Me.cmbEncType2.Location = New System.Drawing.Point(124, 39)
        Me.cmbEncType2.Name = "cmbEncType2"
        Me.cmbEncType2.Size = New System.Drawing.Size(78, 20)
        Me.cmbEncType2.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "取得件数:"
        '
        'cmbKey2
        '
        Me.cmbKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKey2.FormattingEnabled = True
        Me.cmbKey2.Location = New System.Drawing.Point(80, 39)
        Me.cmbKey2.Name = "cmbKey2"
        Me.cmbKey2.Size = New System.Drawing.Size(40, 20)
        Me.cmbKey2.TabIndex = 3
        '
        'btnRakuten2
        '
        Me.btnRakuten2.Location = New System.Drawing.Point(144, 66)
        Me.btnRakuten2.Name = "btnRakuten2"
        Me.btnRakuten2.Size = New System.Drawing.Size(58, 25)
        Me.btnRakuten2.TabIndex = 7
        Me.btnRakuten2.Text = "楽天"
        Me.btnRakuten2.UseVisualStyleBackColor = True
        '
        'btnYoutube2
        '
        Me.btnYoutube2.Location = New System.Drawing.Point(72, 66)
        Me.btnYoutube2.Name = "btnYoutube2"
        Me.btnYoutube2.Size = New System.Drawing.Size(68, 25)
        Me.btnYoutube2.TabIndex = 6
        Me.btnYoutube2.Text = "YOUTUBE"
        Me.btnYoutube2.UseVisualStyleBackColor = True
        '
        'btnKiji2
        '
        Me.btnKiji2.Location = New System.Drawing.Point(6, 66)
        Me.btnKiji2.Name = "btnKiji2"
        Me.btnKiji2.Size = New System.Drawing.Size(62, 25)
        Me.btnKiji2.TabIndex = 5
        Me.btnKiji2.Text = "記事取得"
        Me.btnKiji2.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "キーワード:"
        '
        'txtKeyWord2
        '
        Me.txtKeyWord2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKeyWord2.Location = New System.Drawing.Point(80, 15)
        Me.txtKeyWord2.Name = "txtKeyWord2"
        Me.txtKeyWord2.Size = New System.Drawing.Size(122, 19)
        Me.txtKeyWord2.TabIndex = 1
        '
        'txtSourceKiji
        '
        Me.txtSourceKiji.Location = New System.Drawing.Point(12, 135)
        Me.txtSourceKiji.Name = "txtSourceKiji"
        Me.txtSourceKiji.Size = New System.Drawing.Size(624, 390)
        Me.txtSourceKiji.TabIndex = 7
        Me.txtSourceKiji.Text = ""
        '
        'TabBlogSort
        '
        Me.TabBlogSort.Controls.Add(Me.glpSort)
        Me.TabBlogSort.Location = New System.Drawing.Point(4, 21)
        Me.TabBlogSort.Name = "TabBlogSort"
        Me.TabBlogSort.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBlogSort.Size = New System.Drawing.Size(639, 594)
        Me.TabBlogSort.TabIndex = 5
        Me.TabBlogSort.Tag = "no"
        Me.TabBlogSort.Text = " ⑤ ブログ並替え　　"
        Me.TabBlogSort.UseVisualStyleBackColor = True
        '
        'glpSort
        '
        Me.glpSort.Controls.Add(Me.GroupBox2)
        Me.glpSort.Controls.Add(Me.btnSortReset)
        Me.glpSort.Controls.Add(Me.btnSortUpdate)
        Me.glpSort.Location = New System.Drawing.Point(12, 16)
        Me.glpSort.Name = "glpSort"
        Me.glpSort.Size = New System.Drawing.Size(612, 565)
        Me.glpSort.TabIndex = 0
        Me.glpSort.TabStop = False
        Me.glpSort.Text = "投稿ブログの並び替え"
        '
        'btnSortReset
        '
        Me.btnSortReset.Location = New System.Drawing.Point(15, 525)
        Me.btnSortReset.Name = "btnSortReset"
        Me.btnSortReset.Size = New System.Drawing.Size(90, 25)
        Me.btnSortReset.TabIndex = 1
        Me.btnSortReset.Text = "元に戻す"
        Me.btnSortReset.UseVisualStyleBackColor = True
        '
        'btnSortUpdate
        '
        Me.btnSortUpdate.Location = New System.Drawing.Point(115, 525)
        Me.btnSortUpdate.Name = "btnSortUpdate"
        Me.btnSortUpdate.Size = New System.Drawing.Size(90, 25)
        Me.btnSortUpdate.TabIndex = 2
        Me.btnSortUpdate.Text = "更新"
        Me.btnSortUpdate.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstBlog1)
        Me.GroupBox2.Controls.Add(Me.btnUp)
        Me.GroupBox2.Controls.Add(Me.btnDown)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(580, 490)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "投稿ブログ一覧"
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(480, 22)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(80, 25)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "上へ"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(480, 55)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(80, 25)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "下へ"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'lstBlog1
        '
        Me.lstBlog1.ItemHeight = 12
        Me.lstBlog1.Location = New System.Drawing.Point(15, 22)
        Me.lstBlog1.Name = "lstBlog1"
        Me.lstBlog1.Size = New System.Drawing.Size(450, 448)
        Me.lstBlog1.TabIndex = 0
        '
        'TabList
        '
        Me.TabList.Controls.Add(Me.TabKijiInf)
        Me.TabList.Controls.Add(Me.TabBlogInf)
        Me.TabList.Location = New System.Drawing.Point(12, 220)
        Me.TabList.Name = "TabList"
        Me.TabList.SelectedIndex = 0
        Me.TabList.Size = New System.Drawing.Size(332, 177)
        Me.TabList.TabIndex = 2
        '
        'TabKijiInf
        '
        Me.TabKijiInf.Controls.Add(Me.btnKijiAdd)
        Me.TabKijiInf.Controls.Add(Me.btnKijiEdit)
        Me.TabKijiInf.Controls.Add(Me.btnKijiView)
        Me.TabKijiInf.Controls.Add(Me.lstKijiFolder)
        Me.TabKijiInf.Controls.Add(Me.lstKijiFile)
        Me.TabKijiInf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabKijiInf.Location = New System.Drawing.Point(4, 21)
        Me.TabKijiInf.Name = "TabKijiInf"
        Me.TabKijiInf.Padding = New System.Windows.Forms.Padding(3)
        Me.TabKijiInf.Size = New System.Drawing.Size(324, 152)
        Me.TabKijiInf.TabIndex = 1
        Me.TabKijiInf.Text = "　Ａ　記事情報リスト　"
        Me.TabKijiInf.UseVisualStyleBackColor = True
        '
        'btnKijiAdd
        '
        Me.btnKijiAdd.Location = New System.Drawing.Point(220, 55)
        Me.btnKijiAdd.Name = "btnKijiAdd"
        Me.btnKijiAdd.Size = New System.Drawing.Size(68, 20)
        Me.btnKijiAdd.TabIndex = 7
        Me.btnKijiAdd.Text = "記事挿入"
        Me.btnKijiAdd.UseVisualStyleBackColor = True
        '
        'btnKijiEdit
        '
        Me.btnKijiEdit.Location = New System.Drawing.Point(220, 29)
        Me.btnKijiEdit.Name = "btnKijiEdit"
        Me.btnKijiEdit.Size = New System.Drawing.Size(68, 20)
        Me.btnKijiEdit.TabIndex = 6
        Me.btnKijiEdit.Text = "記事編集"
        Me.btnKijiEdit.UseVisualStyleBackColor = True
        '
        'btnKijiView
        '
        Me.btnKijiView.Location = New System.Drawing.Point(220, 3)
        Me.btnKijiView.Name = "btnKijiView"
        Me.btnKijiView.Size = New System.Drawing.Size(68, 20)
        Me.btnKijiView.TabIndex = 5
        Me.btnKijiView.Text = "記事参照"
        Me.btnKijiView.UseVisualStyleBackColor = True
        '
        'lstKijiFolder
        '
        Me.lstKijiFolder.FormattingEnabled = True
        Me.lstKijiFolder.ItemHeight = 12
        Me.lstKijiFolder.Location = New System.Drawing.Point(8, 9)
        Me.lstKijiFolder.Name = "lstKijiFolder"
        Me.lstKijiFolder.Size = New System.Drawing.Size(200, 64)
        Me.lstKijiFolder.TabIndex = 3
        '
        'lstKijiFile
        '
        Me.lstKijiFile.FormattingEnabled = True
        Me.lstKijiFile.ItemHeight = 12
        Me.lstKijiFile.Location = New System.Drawing.Point(8, 79)
        Me.lstKijiFile.Name = "lstKijiFile"
        Me.lstKijiFile.Size = New System.Drawing.Size(280, 64)
        Me.lstKijiFile.TabIndex = 4
        '
        'TabBlogInf
        '
        Me.TabBlogInf.BackColor = System.Drawing.Color.Transparent
        Me.TabBlogInf.Controls.Add(Me.lstBlogFile)
        Me.TabBlogInf.Location = New System.Drawing.Point(4, 21)
        Me.TabBlogInf.Name = "TabBlogInf"
        Me.TabBlogInf.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBlogInf.Size = New System.Drawing.Size(324, 152)
        Me.TabBlogInf.TabIndex = 0
        Me.TabBlogInf.Text = "　Ｂ　投稿ブログ情報リスト　"
        Me.TabBlogInf.UseVisualStyleBackColor = True
        '
        'lstBlogFile
        '
        Me.lstBlogFile.FormattingEnabled = True
        Me.lstBlogFile.ItemHeight = 12
        Me.lstBlogFile.Location = New System.Drawing.Point(8, 9)
        Me.lstBlogFile.Name = "lstBlogFile"
        Me.lstBlogFile.Size = New System.Drawing.Size(200, 64)
        Me.lstBlogFile.TabIndex = 2
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.設定ToolStripMenuItem, Me.ヘルプToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(996, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBlogNewFile, Me.mnuBlogOpenFile, Me.mnuBlogOpenFolder, Me.ToolStripSeparator8, Me.mnuKijiNewFile, Me.mnuKijiOpenFile, Me.mnuKijiOpenFolder, Me.ToolStripSeparator7, Me.mnuEnd})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルToolStripMenuItem.Text = "ファイル(&F)"
        '
        'mnuBlogNewFile
        '
        Me.mnuBlogNewFile.Name = "mnuBlogNewFile"
        Me.mnuBlogNewFile.Size = New System.Drawing.Size(252, 22)
        Me.mnuBlogNewFile.Text = "投稿ブログ情報ファイルを新規作成(&A)"
        '
        'mnuBlogOpenFile
        '
        Me.mnuBlogOpenFile.Name = "mnuBlogOpenFile"
        Me.mnuBlogOpenFile.Size = New System.Drawing.Size(252, 22)
        Me.mnuBlogOpenFile.Text = "投稿ブログ情報ファイルを開く(&B)"
        '
        'mnuBlogOpenFolder
        '
        Me.mnuBlogOpenFolder.Name = "mnuBlogOpenFolder"
        Me.mnuBlogOpenFolder.Size = New System.Drawing.Size(252, 22)
        Me.mnuBlogOpenFolder.Text = "投稿ブログ情報フォルダを開く(&C)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(249, 6)
        '
        'mnuKijiNewFile
        '
        Me.mnuKijiNewFile.Name = "mnuKijiNewFile"
        Me.mnuKijiNewFile.Size = New System.Drawing.Size(252, 22)
        Me.mnuKijiNewFile.Text = "記事ファイルを新規作成(&D)"
        '
        'mnuKijiOpenFile
        '
        Me.mnuKijiOpenFile.Name = "mnuKijiOpenFile"
        Me.mnuKijiOpenFile.Size = New System.Drawing.Size(252, 22)
        Me.mnuKijiOpenFile.Text = "記事ファイルを開く(&E)"
        '
        'mnuKijiOpenFolder
        '
        Me.mnuKijiOpenFolder.Name = "mnuKijiOpenFolder"
        Me.mnuKijiOpenFolder.Size = New System.Drawing.Size(252, 22)
        Me.mnuKijiOpenFolder.Text = "記事フォルダを開く(&G)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(249, 6)
        '
        'mnuEnd
        '
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(252, 22)
        Me.mnuEnd.Text = "終了(&X)"
        '
        '設定ToolStripMenuItem
        '
        Me.設定ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDefault, Me.mnuReWrite})
        Me.設定ToolStripMenuItem.Name = "設定ToolStripMenuItem"
        Me.設定ToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.設定ToolStripMenuItem.Text = "設定(&S)"
        '
        'mnuDefault
        '
        Me.mnuDefault.Name = "mnuDefault"
        Me.mnuDefault.Size = New System.Drawing.Size(142, 22)
        Me.mnuDefault.Text = "初期設定(&S)"
        '
        'mnuReWrite
        '
        Me.mnuReWrite.Name = "mnuReWrite"
        Me.mnuReWrite.Size = New System.Drawing.Size(142, 22)
        Me.mnuReWrite.Text = "リライト設定(&R)"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Size = New System.Drawing.Size(12, 20)
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(65, 22)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 671)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(996, 22)
        Me.StatusStrip1.TabIndex = 41
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 17)
        '
        'fleOpen
        '
        Me.fleOpen.FileName = "OpenFileDialog1"
        Me.fleOpen.Filter = "CSVファイル|*.csv"
        '
        'fleSave
        '
        Me.fleSave.Filter = "CSVファイル|*.csv"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 30)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(197, 12)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "お知らせ　　　　　　　　　　　　"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSelectToukou)
        Me.GroupBox1.Controls.Add(Me.btnSelectClear)
        Me.GroupBox1.Controls.Add(Me.btnSelectUpdate)
        Me.GroupBox1.Controls.Add(Me.btnSelectReWrite)
        Me.GroupBox1.Controls.Add(Me.btnSelectDelete)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.btnSelectInsert)
        Me.GroupBox1.Controls.Add(Me.btnSelectPreview)
        Me.GroupBox1.Controls.Add(Me.btnSelectKakunin)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 583)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(332, 86)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'btnSelectToukou
        '
        Me.btnSelectToukou.Location = New System.Drawing.Point(185, 49)
        Me.btnSelectToukou.Name = "btnSelectToukou"
        Me.btnSelectToukou.Size = New System.Drawing.Size(67, 25)
        Me.btnSelectToukou.TabIndex = 21
        Me.btnSelectToukou.Text = "投稿する"
        Me.btnSelectToukou.UseVisualStyleBackColor = True
        '
        'btnSelectClear
        '
        Me.btnSelectClear.Location = New System.Drawing.Point(269, 18)
        Me.btnSelectClear.Name = "btnSelectClear"
        Me.btnSelectClear.Size = New System.Drawing.Size(50, 25)
        Me.btnSelectClear.TabIndex = 18
        Me.btnSelectClear.Text = "クリア"
        Me.btnSelectClear.UseVisualStyleBackColor = True
        '
        'btnSelectUpdate
        '
        Me.btnSelectUpdate.Location = New System.Drawing.Point(8, 18)
        Me.btnSelectUpdate.Name = "btnSelectUpdate"
        Me.btnSelectUpdate.Size = New System.Drawing.Size(75, 25)
        Me.btnSelectUpdate.TabIndex = 15
        Me.btnSelectUpdate.Text = "上書き保存"
        Me.btnSelectUpdate.UseVisualStyleBackColor = True
        '
        'btnSelectReWrite
        '
        Me.btnSelectReWrite.Location = New System.Drawing.Point(258, 49)
        Me.btnSelectReWrite.Name = "btnSelectReWrite"
        Me.btnSelectReWrite.Size = New System.Drawing.Size(68, 25)
        Me.btnSelectReWrite.TabIndex = 22
        Me.btnSelectReWrite.Text = "リライトする"
        Me.btnSelectReWrite.UseVisualStyleBackColor = True
        '
        'btnSelectDelete
        '
        Me.btnSelectDelete.Location = New System.Drawing.Point(213, 18)
        Me.btnSelectDelete.Name = "btnSelectDelete"
        Me.btnSelectDelete.Size = New System.Drawing.Size(50, 25)
        Me.btnSelectDelete.TabIndex = 17
        Me.btnSelectDelete.Text = "削除"
        Me.btnSelectDelete.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(-187, 31)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 25)
        Me.Button5.TabIndex = 59
        Me.Button5.Text = "上書き保存"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'btnSelectInsert
        '
        Me.btnSelectInsert.Location = New System.Drawing.Point(89, 18)
        Me.btnSelectInsert.Name = "btnSelectInsert"
        Me.btnSelectInsert.Size = New System.Drawing.Size(118, 25)
        Me.btnSelectInsert.TabIndex = 16
        Me.btnSelectInsert.Text = "名前を付けて保存"
        Me.btnSelectInsert.UseVisualStyleBackColor = True
        '
        'btnSelectPreview
        '
        Me.btnSelectPreview.Location = New System.Drawing.Point(8, 49)
        Me.btnSelectPreview.Name = "btnSelectPreview"
        Me.btnSelectPreview.Size = New System.Drawing.Size(76, 25)
        Me.btnSelectPreview.TabIndex = 19
        Me.btnSelectPreview.Text = "記事の確認"
        Me.btnSelectPreview.UseVisualStyleBackColor = True
        '
        'btnSelectKakunin
        '
        Me.btnSelectKakunin.Location = New System.Drawing.Point(90, 49)
        Me.btnSelectKakunin.Name = "btnSelectKakunin"
        Me.btnSelectKakunin.Size = New System.Drawing.Size(89, 25)
        Me.btnSelectKakunin.TabIndex = 20
        Me.btnSelectKakunin.Text = "投稿先の確認"
        Me.btnSelectKakunin.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.WebBrowser1)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 25)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(334, 189)
        Me.GroupBox7.TabIndex = 45
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "お知らせ"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(6, 18)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(326, 166)
        Me.WebBrowser1.TabIndex = 1
        Me.WebBrowser1.Url = New System.Uri("http://info.example/oshirase/index.html", System.UriKind.Absolute)
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.GroupBox3)
        Me.GroupBox8.Location = New System.Drawing.Point(12, 415)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(332, 170)
        Me.GroupBox8.TabIndex = 46
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "記事挿入機能"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox11)
        Me.GroupBox3.Controls.Add(Me.GroupBox9)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.cmbEncType1)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cmbKey1)
        Me.GroupBox3.Controls.Add(Me.btnKiji1)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtKeyWord1)
        Me.GroupBox3.Location = New System.Drawing.Point(1, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(326, 150)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.btnAmazon2)
        Me.GroupBox11.Controls.Add(Me.btnRakuten4)
        Me.GroupBox11.Controls.Add(Me.btnYoutube4)
        Me.GroupBox11.Location = New System.Drawing.Point(86, 102)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(234, 46)
        Me.GroupBox11.TabIndex = 49
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "メルマガ用"
        '
        'btnAmazon2
        '
        Me.btnAmazon2.Location = New System.Drawing.Point(160, 15)
        Me.btnAmazon2.Name = "btnAmazon2"
        Me.btnAmazon2.Size = New System.Drawing.Size(71, 25)
        Me.btnAmazon2.TabIndex = 17
        Me.btnAmazon2.Text = "アマゾン"
        Me.btnAmazon2.UseVisualStyleBackColor = True
        '
        'btnRakuten4
        '
        Me.btnRakuten4.Location = New System.Drawing.Point(83, 15)
        Me.btnRakuten4.Name = "btnRakuten4"
        Me.btnRakuten4.Size = New System.Drawing.Size(71, 25)
        Me.btnRakuten4.TabIndex = 16
        Me.btnRakuten4.Text = "楽天"
        Me.btnRakuten4.UseVisualStyleBackColor = True
        '
        'btnYoutube4
        '
        Me.btnYoutube4.Location = New System.Drawing.Point(6, 15)
        Me.btnYoutube4.Name = "btnYoutube4"
        Me.btnYoutube4.Size = New System.Drawing.Size(71, 25)
        Me.btnYoutube4.TabIndex = 15
        Me.btnYoutube4.Text = "YOUTUBE"
        Me.btnYoutube4.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btnAmazon1)
        Me.GroupBox9.Controls.Add(Me.btnRakuten1)
        Me.GroupBox9.Controls.Add(Me.btnYoutube1)
        Me.GroupBox9.Location = New System.Drawing.Point(86, 53)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(234, 46)
        Me.GroupBox9.TabIndex = 48
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "ブログ用"
        '
        'btnAmazon1
        '
        Me.btnAmazon1.Location = New System.Drawing.Point(160, 15)
        Me.btnAmazon1.Name = "btnAmazon1"
        Me.btnAmazon1.Size = New System.Drawing.Size(71, 25)
        Me.btnAmazon1.TabIndex = 17
        Me.btnAmazon1.Text = "アマゾン"
        Me.btnAmazon1.UseVisualStyleBackColor = True
        '
        'btnRakuten1
        '
        Me.btnRakuten1.Location = New System.Drawing.Point(83, 15)
        Me.btnRakuten1.Name = "btnRakuten1"
        Me.btnRakuten1.Size = New System.Drawing.Size(71, 25)
        Me.btnRakuten1.TabIndex = 16
        Me.btnRakuten1.Text = "楽天"
        Me.btnRakuten1.UseVisualStyleBackColor = True
        '
        'btnYoutube1
        '
        Me.btnYoutube1.Location = New System.Drawing.Point(6, 15)
        Me.btnYoutube1.Name = "btnYoutube1"
        Me.btnYoutube1.Size = New System.Drawing.Size(71, 25)
        Me.btnYoutube1.TabIndex = 15
        Me.btnYoutube1.Text = "YOUTUBE"
        Me.btnYoutube1.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(140, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 12)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "文字コード:"
        '
        'cmbEncType1
        '
        Me.cmbEncType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncType1.FormattingEnabled = True
        Me.cmbEncType1.Location = New System.Drawing.Point(213, 33)
        Me.cmbEncType1.Name = "cmbEncType1"
        Me.cmbEncType1.Size = New System.Drawing.Size(85, 20)
        Me.cmbEncType1.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "取得件数: "
        '
        'cmbKey1
        '
        Me.cmbKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKey1.FormattingEnabled = True
        Me.cmbKey1.Location = New System.Drawing.Point(89, 33)
        Me.cmbKey1.Name = "cmbKey1"
        Me.cmbKey1.Size = New System.Drawing.Size(43, 20)
        Me.cmbKey1.TabIndex = 9
        '
        'btnKiji1
        '
        Me.btnKiji1.Location = New System.Drawing.Point(12, 68)
        Me.btnKiji1.Name = "btnKiji1"
        Me.btnKiji1.Size = New System.Drawing.Size(71, 25)
        Me.btnKiji1.TabIndex = 11
        Me.btnKiji1.Text = "記事取得"
        Me.btnKiji1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 12)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "キーワード:"
        '
        'txtKeyWord1
        '
        Me.txtKeyWord1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKeyWord1.Location = New System.Drawing.Point(89, 12)
        Me.txtKeyWord1.Name = "txtKeyWord1"
        Me.txtKeyWord1.Size = New System.Drawing.Size(209, 19)
        Me.txtKeyWord1.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(216, 528)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(158, 25)
        Me.Button1.TabIndex = 62
        Me.Button1.Text = "リンクセット同一ページ"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(380, 528)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(158, 25)
        Me.Button2.TabIndex = 61
        Me.Button2.Text = "リンクセット別ページ"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(552, 528)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(158, 25)
        Me.Button3.TabIndex = 52
        Me.Button3.Text = "改行コード  セット"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(52, 528)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(158, 25)
        Me.Button4.TabIndex = 58
        Me.Button4.Text = "リライト"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(216, 528)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(50, 25)
        Me.Button6.TabIndex = 55
        Me.Button6.Text = "削除"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 528)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 25)
        Me.Button7.TabIndex = 53
        Me.Button7.Text = "上書き保存"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(92, 528)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(118, 25)
        Me.Button8.TabIndex = 54
        Me.Button8.Text = "名前を付けて保存"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(393, 52)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "投稿日時"
        Me.Label17.Visible = False
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.Location = New System.Drawing.Point(452, 49)
        Me.MaskedTextBox1.Mask = "0000/00/00 00:00:00"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(134, 19)
        Me.MaskedTextBox1.TabIndex = 46
        Me.MaskedTextBox1.ValidatingType = GetType(Date)
        Me.MaskedTextBox1.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 12)
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "記事タイトル"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(93, 49)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(280, 19)
        Me.TextBox1.TabIndex = 50
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(448, 528)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(102, 25)
        Me.Button9.TabIndex = 57
        Me.Button9.Text = "記事の確認"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Visible = False
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(337, 528)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(106, 25)
        Me.Button10.TabIndex = 56
        Me.Button10.Text = "取得記事を取得"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1, Me.ToolStripButton1, Me.ToolStripSeparator13, Me.ToolStripComboBox2, Me.ToolStripButton2, Me.ToolStripSeparator14, Me.ToolStripButton3, Me.ToolStripSeparator15, Me.ToolStripButton4, Me.ToolStripSeparator16, Me.ToolStripButton5, Me.ToolStripSeparator17, Me.ToolStripButton6, Me.ToolStripSeparator18, Me.ToolStripComboBox3, Me.ToolStripButton7, Me.ToolStripSeparator19, Me.ToolStripTextBox1, Me.ToolStripTextBox2, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripSeparator20})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(730, 46)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 49
        Me.ToolStrip1.Text = "ToolStrip2"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(75, 19)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButton1.Checked = True
        Me.ToolStripButton1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(62, 16)
        Me.ToolStripButton1.Text = "文字サイズ"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(75, 19)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Checked = True
        Me.ToolStripButton2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(45, 16)
        Me.ToolStripButton2.Text = "文字色"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Checked = True
        Me.ToolStripButton3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(37, 17)
        Me.ToolStripButton3.Text = "太字"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Checked = True
        Me.ToolStripButton4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(35, 17)
        Me.ToolStripButton4.Text = "下線"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Checked = True
        Me.ToolStripButton5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(35, 17)
        Me.ToolStripButton5.Text = "取消"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Checked = True
        Me.ToolStripButton6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(33, 16)
        Me.ToolStripButton6.Text = "破線"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripComboBox3
        '
        Me.ToolStripComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripComboBox3.Name = "ToolStripComboBox3"
        Me.ToolStripComboBox3.Size = New System.Drawing.Size(75, 19)
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.Checked = True
        Me.ToolStripButton7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(47, 17)
        Me.ToolStripButton7.Text = "背景色"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Margin = New System.Windows.Forms.Padding(10, 0, 30, 0)
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 18)
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(100, 18)
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.Checked = True
        Me.ToolStripButton8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(33, 16)
        Me.ToolStripButton8.Text = "置換"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Checked = True
        Me.ToolStripButton9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(57, 16)
        Me.ToolStripButton9.Text = "一括置換"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Margin = New System.Windows.Forms.Padding(10, 0, 300, 0)
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 23)
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(12, 74)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(705, 448)
        Me.RichTextBox1.TabIndex = 51
        Me.RichTextBox1.Text = ""
        '
        'gldBlogInf
        '
        Me.gldBlogInf.AllowUserToAddRows = False
        Me.gldBlogInf.AllowUserToDeleteRows = False
        Me.gldBlogInf.AllowUserToResizeRows = False
        Me.gldBlogInf.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gldBlogInf.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gldBlogInf.Location = New System.Drawing.Point(12, 16)
        Me.gldBlogInf.Name = "gldBlogInf"
        Me.gldBlogInf.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gldBlogInf.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gldBlogInf.RowTemplate.Height = 21
        Me.gldBlogInf.Size = New System.Drawing.Size(624, 539)
        Me.gldBlogInf.TabIndex = 8
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 693)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabList)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.TabMain)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "メルブロライター　メイン画面"
        Me.TabMain.ResumeLayout(False)
        Me.TabMeru.ResumeLayout(False)
        Me.TabMeru.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabReWrite.ResumeLayout(False)
        Me.TabReWrite.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.TabToukou.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.glpToukou2.ResumeLayout(False)
        Me.glpToukou1.ResumeLayout(False)
        Me.TabBlog.ResumeLayout(False)
        Me.TabList.ResumeLayout(False)
        Me.TabKijiInf.ResumeLayout(False)
        Me.TabBlogInf.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.gldBlogInf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
