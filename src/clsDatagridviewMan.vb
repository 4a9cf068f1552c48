Imports System
Imports System.Windows.Forms


''' <summary>
''' A grid for editing blog entries. Enter moves to the next cell the way Tab does. Commas are
''' blocked in the Title column so that each row can still be stored as one comma-separated line.
''' </summary>
Public Class clsDatagridviewMan
    Inherits DataGridView


    ''' <summary>
    ''' Grid column positions. The first two columns come before the data, so each data column is
    ''' the matching ENUM_BLOGINF value plus 2. For example, Title is grid column 4.
    ''' </summary>
    Enum ENUM_DATAGRID_BLOGINF
        Delete = 0
        clear
        keycode
        Service
        Title
        url
        endpoint
        blogID
        LoginID
        LoginPass
    End Enum

    '------------------ コントロールの設定 ------------------------
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, _
        ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing

        'エディットコントロールが DataGridViewTextBoxEditingControl の時
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'シフトセカンドキャストする
            Dim dgv As DataGridView = _
                CType(sender, DataGridView)

            '表示されているコントロールが4列目の時
            If dgv.CurrentCell.ColumnIndex = ENUM_DATAGRID_BLOGINF.Title Then
                'エディットコントロールを取得する
                Dim dgvtb As DataGridViewTextBoxEditingControl = _
                    CType(e.Control, DataGridViewTextBoxEditingControl)
                'イベントをいったん削除
                RemoveHandler dgvtb.KeyPress, AddressOf dataGridViewTextBox_KeyPress
                'KeyPressイベントハンドラを追加
                AddHandler dgvtb.KeyPress, AddressOf dataGridViewTextBox_KeyPress
            Else
                ' The editing control is reused for other columns, which keep their commas.
                RemoveHandler e.Control.KeyPress, AddressOf dataGridViewTextBox_KeyPress
            End If

            'エディットコントロールが DataGridViewComboBoxEditingControl の時
        ElseIf TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            'シフトセカンドキャストする
            Dim dgv As DataGridView = _
                CType(sender, DataGridView)

            'エディットコントロールを取得する
            Dim dgvc As DataGridViewComboBoxEditingControl = _
                CType(e.Control, DataGridViewComboBoxEditingControl)

            'イベントをいったん削除
            RemoveHandler dgvc.SelectedIndexChanged, _
                AddressOf dataGridViewComboBox_SelectedIndexChanged
            'SelectedIndexChangedイベントハンドラを追加
            AddHandler dgvc.SelectedIndexChanged, _
                AddressOf dataGridViewComboBox_SelectedIndexChanged
        End If
    End Sub

    '------------------ テキストボックスKeyPressイベント ------------------------
    Private Sub dataGridViewTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Marking the key as handled drops both the ASCII comma and the full-width comma. This
        ' handler is also attached through Handles Me.KeyPress, so it runs for key presses on the
        ' grid itself.
        If e.KeyChar = ","c OrElse e.KeyChar = "，"c Then
            e.Handled = True
        End If
    End Sub

    '------------------ コンボボックス選択インデックス変更イベント ------------------------
    Private Sub dataGridViewComboBox_SelectedIndexChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs)

        'シフトセカンドキャストする
        Dim cb As DataGridViewComboBoxEditingControl = _
            CType(sender, DataGridViewComboBoxEditingControl)

        ' Only writes the selected item to the console and does not change the cell.
        Console.WriteLine(cb.SelectedItem)
    End Sub

    ''' <summary>
    ''' Runs while a cell is being edited. Enter is turned into a Tab move, so the edit is committed
    ''' and focus goes to the next cell instead of the next row.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                Return Me.ProcessTabKey(keyData)
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function

    ''' <summary>
    ''' Handles keys while the grid has focus but no cell is being edited.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        If e.KeyCode = Keys.Enter Then

            ' 先頭２項目ではEnterキーを抑える。
            If Me.CurrentCell.ColumnIndex = ENUM_DATAGRID_BLOGINF.Delete OrElse _
                Me.CurrentCell.ColumnIndex = ENUM_DATAGRID_BLOGINF.clear Then
                ' Returning True with Handled set stops the grid's default Enter move, so focus
                ' stays on the Delete or clear cell.
                e.Handled = True
                Return True
            Else
                'Enterキーでセル移動できるようにする。
                Return Me.ProcessTabKey(e.KeyCode)
            End If
        End If
        ' All other keys keep the grid's default handling.
        Return MyBase.ProcessDataGridViewKey(e)
    End Function
End Class
