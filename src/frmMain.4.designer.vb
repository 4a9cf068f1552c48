Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbEncType3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEncType2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtSourceKijiTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtEditKijiDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtEditKijiTitle As System.Windows.Forms.TextBox
    Friend WithEvents btnEditKijiDelete As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiUpdate As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiInsert As System.Windows.Forms.Button
    Friend WithEvents lblKijiTitle As System.Windows.Forms.Label
    Friend WithEvents btnKijiView As System.Windows.Forms.Button
    Friend WithEvents btnKijiAdd As System.Windows.Forms.Button
    Friend WithEvents btnKijiEdit As System.Windows.Forms.Button
    Friend WithEvents mnuReWrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBlogInfUpdate As System.Windows.Forms.Button
    Friend WithEvents btnBlogInfInsert As System.Windows.Forms.Button
    Friend WithEvents btnSourceKijiReWrite As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiReWrite As System.Windows.Forms.Button
    Friend WithEvents txtSourceKijiDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnSourceKijiKaigyo As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiKaigyo As System.Windows.Forms.Button
    Friend WithEvents btnToukouKijiPreview As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiLink1 As System.Windows.Forms.Button
    Friend WithEvents btnEditKijiLink2 As System.Windows.Forms.Button
    Friend WithEvents btnSourceKijiLink1 As System.Windows.Forms.Button
    Friend WithEvents btnSourceKijiLink2 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectReWrite As System.Windows.Forms.Button
    Friend WithEvents btnSelectDelete As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents btnSelectInsert As System.Windows.Forms.Button
    Friend WithEvents btnSelectPreview As System.Windows.Forms.Button
    Friend WithEvents btnSelectKakunin As System.Windows.Forms.Button
    Friend WithEvents btnSelectClear As System.Windows.Forms.Button
    Friend WithEvents btnSelectUpdate As System.Windows.Forms.Button
    Friend WithEvents btnSelectToukou As System.Windows.Forms.Button
    Friend WithEvents TabMeru As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbEncType1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbKey1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnKiji1 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtKeyWord1 As System.Windows.Forms.TextBox
    Friend WithEvents btnEditKCopy2 As System.Windows.Forms.Button

End Class
