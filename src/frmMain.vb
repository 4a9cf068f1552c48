' Declares the controls and private state of the main form, one part of a partial class. Every
' control field is Friend WithEvents, so event procedures elsewhere in the class can attach to it
' with Handles clauses, and assigning a different control to a field moves those bindings to the
' new control. No private field has an initializer, so each starts at its type's default (Nothing,
' False or 0) until other code assigns it. Importing the Encoding class lets its shared members be
' used without qualifying them.
Imports System.Text.Encoding
Imports System.Web
Imports System.Security.Cryptography
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Several editing controls come in pairs whose names end in 1 and 2, such as TCopy, KPut and
    ''' TPut. A handler written for one of a pair only affects the other if it names that control
    ''' too.
    ''' </summary>
    Friend WithEvents btnEditTCopy2 As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiLink11 As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiLink22 As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiKaigyo2 As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiReWrite2 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' A MaskedTextBox checks keystrokes against its Mask property. Its Text can therefore differ
    ''' from what is shown, depending on how TextMaskFormat treats literals and prompt characters.
    ''' </summary>
    Friend WithEvents txtEditKijiDate2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtEditKijiTitle2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is a RichTextBox rather than a TextBox, so it can hold formatting and supports
    ''' multi-level undo. Its Rtf and Text properties give different representations of the same
    ''' content.
    ''' </summary>
    Friend WithEvents txtEditKiji2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    ''' <summary>
    ''' ToolStrip items are components rather than child controls, so they have no Controls
    ''' collection. Their Click events fire from the owning strip.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripComboBox3 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The two ToolStripTextBox fields wrap ordinary TextBox controls. Their Text values are
    ''' separate from the form's other text fields.
    ''' </summary>
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnEditKCopy1 As System.Windows.Forms.Button
    Friend WithEvents btnEditTCopy1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Visual Basic allows Unicode identifiers, so this Japanese name is a valid field name. Code
    ''' that refers to it must spell it exactly.
    ''' </summary>
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEditKPut2 As System.Windows.Forms.Button
    Friend WithEvents btnEditTPut2 As System.Windows.Forms.Button
    Friend WithEvents btnEditKPut1 As System.Windows.Forms.Button
    Friend WithEvents btnEditTPut1 As System.Windows.Forms.Button
    Friend WithEvents btnTKCopy As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' The context menu and the items below it appear only after the menu is assigned to a
    ''' control's ContextMenuStrip property. Cut, copy, paste, undo and redo must then act on
    ''' whichever control opened the menu.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents contextSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents contextCat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents contextUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextRedo As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each group box holds its own set of Amazon, Rakuten and YouTube buttons. The numeric
    ''' suffixes do not follow one sequence across the two groups.
    ''' </summary>
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAmazon1 As System.Windows.Forms.Button
    Friend WithEvents btnRakuten1 As System.Windows.Forms.Button
    Friend WithEvents btnYoutube1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAmazon2 As System.Windows.Forms.Button
    Friend WithEvents btnRakuten4 As System.Windows.Forms.Button
    Friend WithEvents btnYoutube4 As System.Windows.Forms.Button

    ''' <summary>
    ''' The DataTable and DataSet are Nothing until assigned. Any member reached before that
    ''' assignment must not dereference them.
    ''' </summary>
    Private m_DataTable As DataTable
    Private m_DataSet As DataSet

    ''' <summary>
    ''' ArrayList stores elements as Object. Items read back must be cast to the type that was
    ''' added, and a wrong cast fails only at run time.
    ''' </summary>
    Private aryWork1 As ArrayList       'ブログ整形用の作業領域
    Private aryWork2 As ArrayList       'ブログ記事書き込み用作業領域

    'DataGridViewの選択行保存用

    Private m_flgUpdate_Sort As Boolean     'ソート順更新中 True:ソート順変更中、False:更新されていないので抜ける
    Private m_flgUpdate_BlogInf As Boolean  'ソート順更新中 True:ソート順変更中、False:更新されていないので抜ける
    ''' <summary>
    ''' These paths start as Nothing, not as an empty string. A String.IsNullOrEmpty check covers
    ''' both cases.
    ''' </summary>
    Private m_PreviewFilePath As String
    Private m_NoUrlFilePath As String
    ''' <summary>
    ''' The field starts at 0, which its comment defines as replacement not performed. Only 0 and 1
    ''' are described, so other values have no defined meaning.
    ''' </summary>
    Private m_ReplaceTiming As Integer      '記事一括置換、置換がONの場合1を未実施の場合0

    ''' <summary>
    ''' Font objects hold GDI handles and implement IDisposable. Replacing this field without
    ''' disposing the old font leaves that handle until finalization.
    ''' </summary>
    Private m_fnt As Font

    ''' <summary>
    ''' Both lists start as Nothing. A New ArrayList must be created before any call to Add or
    ''' Count.
    ''' </summary>
    Private m_arySourceKiji As ArrayList    '記事タブの内容
    Private m_aryEditKiji As ArrayList      '記事修正タブの内容

    ''' <summary>
    ''' ImeMode is an enumeration, so this field starts at its zero member, NoControl, until a value
    ''' is stored.
    ''' </summary>
    Private m_ImeModeSave As System.Windows.Forms.ImeMode

End Class
