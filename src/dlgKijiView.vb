''' <summary>
''' Shows one article's text in a dialog. On load, the text box is filled from g_clsKijiApi using
''' the category and article selected on frmMain. The OK button closes the dialog with an OK result.
''' </summary>
Public Class dlgKijiView

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' A caller that opened this form with ShowDialog gets this OK value back when the dialog
        ' closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '2010-7-9 記事参照ウィンドウのオープン時に記事内容を挿入
    Private Sub dlgKijiView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the selected category and article on the default frmMain instance, the same
        ' selection that btnKijiAdd inserts.
        txtKijiView.Text = g_clsKijiApi.GetKijiItem(frmMain(ENUM_LISTSELECTEDINDEX.kijifile), frmMain(ENUM_LISTSELECTEDINDEX.kijiinf), ENUM_KIJIINF.Kiji)
    End Sub


    Private Sub txtKijiView_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKijiView.TextChanged

    End Sub
End Class
