<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgReWrite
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgReWrite))
        Me.txt1Free1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txt3Free2 = New System.Windows.Forms.TextBox
        Me.txt3Free1 = New System.Windows.Forms.TextBox
        Me.txt2Free2 = New System.Windows.Forms.TextBox
        Me.txt2Free1 = New System.Windows.Forms.TextBox
        Me.cmb4Rep2 = New System.Windows.Forms.ComboBox
        Me.cmb4Rep1 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmb3Rep2 = New System.Windows.Forms.ComboBox
        Me.cmb3Rep1 = New System.Windows.Forms.ComboBox
        Me.cmb2Rep2 = New System.Windows.Forms.ComboBox
        Me.cmb2Rep1 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmb1Rep2 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmb1Rep1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt1Free2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtUrlFree2 = New System.Windows.Forms.TextBox
        Me.txtUrlFree1 = New System.Windows.Forms.TextBox
        Me.cmbUrl = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.OK_Button = New System.Windows.Forms.Button
        Me.chkGetKijiInf = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt1Free1
        '
        Me.txt1Free1.Location = New System.Drawing.Point(124, 179)
        Me.txt1Free1.Name = "txt1Free1"
        Me.txt1Free1.Size = New System.Drawing.Size(230, 19)
        Me.txt1Free1.TabIndex = 73
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "都道府県"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt3Free2)
        Me.GroupBox2.Controls.Add(Me.txt3Free1)
        Me.GroupBox2.Controls.Add(Me.txt2Free2)
        Me.GroupBox2.Controls.Add(Me.txt2Free1)
        Me.GroupBox2.Controls.Add(Me.cmb4Rep2)
        Me.GroupBox2.Controls.Add(Me.cmb4Rep1)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cmb3Rep2)
        Me.GroupBox2.Controls.Add(Me.cmb3Rep1)
        Me.GroupBox2.Controls.Add(Me.cmb2Rep2)
        Me.GroupBox2.Controls.Add(Me.cmb2Rep1)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cmb1Rep2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmb1Rep1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt1Free2)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txt1Free1)
        Me.GroupBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(11, 44)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(612, 286)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "置換文字の指定"
        '
        'txt3Free2
        '
        Me.txt3Free2.Location = New System.Drawing.Point(362, 247)
        Me.txt3Free2.Name = "txt3Free2"
        Me.txt3Free2.Size = New System.Drawing.Size(230, 19)
        Me.txt3Free2.TabIndex = 78
        '
        'txt3Free1
        '
        Me.txt3Free1.Location = New System.Drawing.Point(124, 247)
        Me.txt3Free1.Name = "txt3Free1"
        Me.txt3Free1.Size = New System.Drawing.Size(230, 19)
        Me.txt3Free1.TabIndex = 77
        '
        'txt2Free2
        '
        Me.txt2Free2.Location = New System.Drawing.Point(362, 213)
        Me.txt2Free2.Name = "txt2Free2"
        Me.txt2Free2.Size = New System.Drawing.Size(230, 19)
        Me.txt2Free2.TabIndex = 76
        '
        'txt2Free1
        '
        Me.txt2Free1.Location = New System.Drawing.Point(124, 213)
        Me.txt2Free1.Name = "txt2Free1"
        Me.txt2Free1.Size = New System.Drawing.Size(230, 19)
        Me.txt2Free1.TabIndex = 75
        '
        'cmb4Rep2
        '
        Me.cmb4Rep2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb4Rep2.FormattingEnabled = True
        Me.cmb4Rep2.Location = New System.Drawing.Point(362, 144)
        Me.cmb4Rep2.Name = "cmb4Rep2"
        Me.cmb4Rep2.Size = New System.Drawing.Size(230, 20)
        Me.cmb4Rep2.TabIndex = 72
        '
        'cmb4Rep1
        '
        Me.cmb4Rep1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb4Rep1.FormattingEnabled = True
        Me.cmb4Rep1.Location = New System.Drawing.Point(124, 144)
        Me.cmb4Rep1.Name = "cmb4Rep1"
        Me.cmb4Rep1.Size = New System.Drawing.Size(230, 20)
        Me.cmb4Rep1.TabIndex = 71
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(101, 12)
        Me.Label7.TabIndex = 71
        Me.Label7.Text = "フリーキーワード"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 70
        Me.Label6.Text = "語尾置換"
        '
        'cmb3Rep2
        '
        Me.cmb3Rep2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb3Rep2.FormattingEnabled = True
        Me.cmb3Rep2.Location = New System.Drawing.Point(362, 109)
        Me.cmb3Rep2.Name = "cmb3Rep2"
        Me.cmb3Rep2.Size = New System.Drawing.Size(230, 20)
        Me.cmb3Rep2.TabIndex = 70
        '
        'cmb3Rep1
        '
        Me.cmb3Rep1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb3Rep1.FormattingEnabled = True
        Me.cmb3Rep1.Location = New System.Drawing.Point(124, 109)
        Me.cmb3Rep1.Name = "cmb3Rep1"
        Me.cmb3Rep1.Size = New System.Drawing.Size(230, 20)
        Me.cmb3Rep1.TabIndex = 69
        '
        'cmb2Rep2
        '
        Me.cmb2Rep2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb2Rep2.FormattingEnabled = True
        Me.cmb2Rep2.Location = New System.Drawing.Point(362, 74)
        Me.cmb2Rep2.Name = "cmb2Rep2"
        Me.cmb2Rep2.Size = New System.Drawing.Size(230, 20)
        Me.cmb2Rep2.TabIndex = 68
        '
        'cmb2Rep1
        '
        Me.cmb2Rep1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb2Rep1.FormattingEnabled = True
        Me.cmb2Rep1.Location = New System.Drawing.Point(124, 74)
        Me.cmb2Rep1.Name = "cmb2Rep1"
        Me.cmb2Rep1.Size = New System.Drawing.Size(230, 20)
        Me.cmb2Rep1.TabIndex = 67
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(360, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "置換後文字"
        '
        'cmb1Rep2
        '
        Me.cmb1Rep2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb1Rep2.FormattingEnabled = True
        Me.cmb1Rep2.Location = New System.Drawing.Point(362, 39)
        Me.cmb1Rep2.Name = "cmb1Rep2"
        Me.cmb1Rep2.Size = New System.Drawing.Size(230, 20)
        Me.cmb1Rep2.TabIndex = 66
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(122, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "置換前文字"
        '
        'cmb1Rep1
        '
        Me.cmb1Rep1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb1Rep1.FormattingEnabled = True
        Me.cmb1Rep1.Location = New System.Drawing.Point(124, 39)
        Me.cmb1Rep1.Name = "cmb1Rep1"
        Me.cmb1Rep1.Size = New System.Drawing.Size(230, 20)
        Me.cmb1Rep1.TabIndex = 65
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "全郡"
        '
        'txt1Free2
        '
        Me.txt1Free2.Location = New System.Drawing.Point(362, 179)
        Me.txt1Free2.Name = "txt1Free2"
        Me.txt1Free2.Size = New System.Drawing.Size(230, 19)
        Me.txt1Free2.TabIndex = 74
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "全市"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(544, 486)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(79, 21)
        Me.Cancel_Button.TabIndex = 83
        Me.Cancel_Button.Text = "キャンセル"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtUrlFree2)
        Me.GroupBox1.Controls.Add(Me.txtUrlFree1)
        Me.GroupBox1.Controls.Add(Me.cmbUrl)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 336)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(612, 138)
        Me.GroupBox1.TabIndex = 61
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "アンカー置換の指定"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(22, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(89, 12)
        Me.Label12.TabIndex = 82
        Me.Label12.Text = "アンカーＵＲＬ"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(360, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 81
        Me.Label10.Text = "置換後文字"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(122, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 80
        Me.Label9.Text = "置換前文字"
        '
        'txtUrlFree2
        '
        Me.txtUrlFree2.Location = New System.Drawing.Point(362, 47)
        Me.txtUrlFree2.Name = "txtUrlFree2"
        Me.txtUrlFree2.Size = New System.Drawing.Size(230, 19)
        Me.txtUrlFree2.TabIndex = 80
        '
        'txtUrlFree1
        '
        Me.txtUrlFree1.Location = New System.Drawing.Point(124, 47)
        Me.txtUrlFree1.Name = "txtUrlFree1"
        Me.txtUrlFree1.Size = New System.Drawing.Size(230, 19)
        Me.txtUrlFree1.TabIndex = 79
        '
        'cmbUrl
        '
        Me.cmbUrl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUrl.FormattingEnabled = True
        Me.cmbUrl.Location = New System.Drawing.Point(124, 81)
        Me.cmbUrl.Name = "cmbUrl"
        Me.cmbUrl.Size = New System.Drawing.Size(468, 20)
        Me.cmbUrl.TabIndex = 81
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 12)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "アンカーテキスト"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(459, 486)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(79, 21)
        Me.OK_Button.TabIndex = 82
        Me.OK_Button.Text = "OK"
        '
        'chkGetKijiInf
        '
        Me.chkGetKijiInf.AutoSize = True
        Me.chkGetKijiInf.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkGetKijiInf.Location = New System.Drawing.Point(399, 9)
        Me.chkGetKijiInf.Name = "chkGetKijiInf"
        Me.chkGetKijiInf.Size = New System.Drawing.Size(204, 16)
        Me.chkGetKijiInf.TabIndex = 0
        Me.chkGetKijiInf.Text = "記事取得時にリライト処理を行う"
        Me.chkGetKijiInf.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(29, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(281, 12)
        Me.Label11.TabIndex = 84
        Me.Label11.Text = "※リライト処理は上の条件から処理されていきます"
        '
        'dlgReWrite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 519)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chkGetKijiInf)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgReWrite"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "メルブロライター　リライト設定画面"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt1Free1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb3Rep2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb3Rep1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb2Rep2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb2Rep1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb1Rep2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb1Rep1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt1Free2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb4Rep2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb4Rep1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txt3Free2 As System.Windows.Forms.TextBox
    Friend WithEvents txt3Free1 As System.Windows.Forms.TextBox
    Friend WithEvents txt2Free2 As System.Windows.Forms.TextBox
    Friend WithEvents txt2Free1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUrlFree2 As System.Windows.Forms.TextBox
    Friend WithEvents txtUrlFree1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbUrl As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents chkGetKijiInf As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
