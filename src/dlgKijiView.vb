Public Class dlgKijiView

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The caller reads OK from ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '2010-7-9 記事参照ウィンドウのオープン時に記事内容を挿入
    Private Sub dlgKijiView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the current selections on the default frmMain instance; with no blog or article
        ' selected there, -1 is passed.
        txtKijiView.Text = g_clsKijiApi.GetKijiItem(frmMain.cmbBlogName.SelectedIndex, frmMain.lstKijiList.SelectedIndex)
    End Sub


    Private Sub txtKijiView_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKijiView.TextChanged

    End Sub
End Class
