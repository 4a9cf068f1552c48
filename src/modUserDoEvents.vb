Module modUserDoEvents

    ''' <summary>
    ''' &amp;HF is 15, the Win32 message number for WM_PAINT.
    ''' </summary>
    Private WM_PAINT As Integer = &HF 'WM_PAINTメッセージの数値

    '構造体宣言
    Private Structure POINTAPI
        Dim x As Integer 'x座標
        Dim y As Integer 'y座標
    End Structure

    ''' <summary>
    ''' Field order follows the Win32 MSG structure, which PeekMessage fills by layout.
    ''' </summary>
    Private Structure PAINT_MSG
        Dim hWnd As IntPtr 'ウィンドウハンドル
        Dim msg As Integer 'メッセージ
        Dim WPrm As IntPtr 'wパラメータ
        Dim lPrm As IntPtr 'lパラメータ
        Dim TIme As Integer 'メッセージを送った時の時間を表すタイムスタンプ
        Dim point As POINTAPI 'メッセージを送った時の位置を表す座標

    End Structure

    'PeekMessage関数　
    '--処理メッセージを取り出す(ディスパッチする)
    '第一引数：メッセージを格納する構造体　MSG　の変数
    '第二引数：メッセージを取得する取得元ウィンドウのハンドル　0を指定すると、
    'ウィンドウに関係なく呼び出したスレッドに送られたメッセージをすべて取得
    '第三引数：取得するメッセージの最小値　最大値　（最小値、最大値を0に設定すると、す
    'べてのメッセージを対象とする）
    '第四引数：メッセージがキューから削除されるかどうか　定数PeekMsgConst
    '指定した範囲内でのメッセージが存在した場合はTureを返す
    'なかった場合は、Fasleを返す
    '使用目的:処理中のメッセージを確認する
    Private Declare Function PeekMessage Lib "user32.dll" _
                         (ByRef lpMsg As PAINT_MSG, _
                          ByVal hwnd As IntPtr, _
                          ByVal wMsgFilterMin As Integer, _
                          ByVal wMsgFilterMax As Integer, _
                          ByVal wRemoveMsg As PeekMsgOption) _
                  As Boolean 'Trueならメッセージあり

    '定数宣言 PeekMessageのオプション設定用
    Private Enum PeekMsgOption
        PM_NOREMOE = 0 'メッセージをキューから取り除かない
        PM_REMOVE = 1  'メッセージをキューから取り除く
    End Enum

    'DispatchMessage関数　--処理メッセージをコントロールに送る
    '第一引数：送るメッセージの入っているMSG型変数
    '使用目的:キューに入っているメッセージを送る(処理中のメッセージ以外を送る)
    '
    Private Declare Function DispatchMessage Lib "user32.dll" _
                         (ByRef lpMsg As PAINT_MSG) As Integer

    '外部公開Sub　
    'このプロシージャを描画をしたいフォーム　
    '又はコントロールの呼び出し元の処理後に
    'コールする。
    Public Sub DrawEvents()

        Dim udtMsg As New PAINT_MSG

        'まずはwindowのメッセージをウィンドウにそのまま送る(通常どーりの流れに戻す)
        Do While PeekMessage(udtMsg, _
                             IntPtr.Zero, _
                             WM_PAINT, _
                             WM_PAINT, _
                             PeekMsgOption.PM_REMOVE) = True

            ' The filter range is WM_PAINT to WM_PAINT, so only paint messages leave the queue;
            ' clicks and keys stay queued. PM_REMOVE takes one message off per pass, so the loop
            ' ends once none is waiting.
            DispatchMessage(udtMsg)

        Loop

    End Sub

End Module
