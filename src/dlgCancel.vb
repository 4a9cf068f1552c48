' Posts a blog article on a background thread and reports each attempt in a status text box. The
' caller sets the two index properties, the title and the body before showing the dialog; the Load
' handler copies them, with the global API, file and error objects, into the shared clsKijiToukou
' object and starts Timer1. The first tick stops the timer and makes up to retry+1 attempts, each
' on a new thread that it waits on with a timeout and then polls. An attempt succeeds when the
' error message is empty; failures are logged and retried.
Option Explicit On

Public Class dlgCancel


    ''' <summary>
    ''' メイン画面の記事ファイル一覧の選択されているインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BlogFileToukouIndex As Integer
    ''' <summary>
    ''' This and the other properties must be set before the dialog loads, because the Load handler
    ''' reads their fields once.
    ''' </summary>
    Public Property BlogFileIndex() As Integer
        Get
            Return Me.m_BlogFileToukouIndex
        End Get
        Set(ByVal value As Integer)
            Me.m_BlogFileToukouIndex = value
        End Set
    End Property

    ''' <summary>
    ''' メイン画面の投稿ブログ情報一覧で選択されているインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BlogInfToukouIndex As Integer
    Public Property BlogInfIndex() As Integer
        Get
            Return m_BlogInfToukouIndex
        End Get
        Set(ByVal value As Integer)
            Me.m_BlogInfToukouIndex = value
        End Set
    End Property

    ''' <summary>
    ''' メイン画面に表示されている(されていた)記事タイトル
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KijiTitle As String
    Public Property KijiTitle() As String
        Get
            Return m_KijiTitle
        End Get
        Set(ByVal value As String)
            Me.m_KijiTitle = value
        End Set
    End Property


    ''' <summary>
    ''' メイン画面に表示されている(されていた)記事本文
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Kiji As String
    Public Property Kiji() As String
        Get
            Return m_Kiji
        End Get
        Set(ByVal value As String)
            Me.m_Kiji = value
        End Set
    End Property


    ''' <summary>
    ''' Holds only the current attempt's thread; each attempt replaces it with a new one.
    ''' </summary>
    Private m_thrKijiToukou As System.Threading.Thread


    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' The posting date is taken once here, so every attempt, including those started by Retry,
    ''' posts with the same date. Enabling Timer1 at the end lets posting start only after loading
    ''' finishes.
    ''' </summary>
    Private Sub dlgCancel_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Dim dtKijiDate As Date = Now '投稿記事の日付作成
        Dim clsBLogAPI As clsBlogAPI = g_clsBLogAPI

        clsKijiToukou.SetcolApiInf_Toukou(clsBLogAPI.GetcolApiInf_Toukou)
        clsKijiToukou.SetcolServiceName(clsBLogAPI.GetcolServiceName)
        clsKijiToukou.SetclsFileMan(g_clsFileMan)
        clsKijiToukou.parclsErrorMan = g_clsErrorMan
        clsKijiToukou.SetcolBlogInf(clsBLogAPI.GetcolBlogInf)
        clsKijiToukou.SetErrorLogFile(clsBLogAPI.GetErrorLogFile)

        clsKijiToukou.SetBlogFileToukouIndex(m_BlogFileToukouIndex)
        clsKijiToukou.SetBLogInfToukouIndex(m_BlogInfToukouIndex)
        clsKijiToukou.SetlblKijiTitle(Me.m_KijiTitle)
        clsKijiToukou.SettxtKijiToukou(Me.m_Kiji)
        clsKijiToukou.SetdtKijiDate(dtKijiDate)

        ' Only the local reference is cleared; g_clsBLogAPI keeps its object.
        clsBLogAPI = Nothing

        rtxtState.Text = ""

        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Shared so it can be a thread entry point; it talks to Timer1_Tick only through
    ''' clsKijiToukou. A False result simply ends the thread, and the outcome is read from the error
    ''' message.
    ''' </summary>
    Private Shared Sub procKijiToukou_Thread()

        Try

            If clsKijiToukou.KijiToukou() = False Then
                Exit Sub
            End If

        Catch ex As Exception
            ' Kept for Timer1_Tick, which counts a try with no error message as a success.
            clsKijiToukou.parclsErrorMan.LastErrorMsg = ex.Message

        Finally

        End Try

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick


        Dim kaisu As Integer = 0
        Dim TouKourslt As Boolean = False

        rtxtState.Text = Now.ToString & "      投稿処理開始" & vbCrLf

        DrawEvents()

        Try

            ' Disabled first so the long-running tick fires only once per start.
            Timer1.Enabled = False

            ' The ini Timeout is in seconds, e.g. 30 becomes 30000 ms; zero or less keeps the
            ' default.
            Dim nTimeout As Integer = 1000000
            'Timeout値がプロパティにセットされている場合
            If g_clsIniInf.Timeout > 0 Then
                nTimeout = g_clsIniInf.Timeout * 1000
            End If


            '投稿処理開始******************************************
            g_clsErrorMan.Clear()
            ' kaisu starts at 0 and grows before each try, so retry = 2 gives tries 1, 2 and 3; a
            ' negative retry gives no try.
            Do While kaisu <= g_clsIniInf.retry

                '投稿処理スレッドの作成
                m_thrKijiToukou = New System.Threading.Thread(AddressOf procKijiToukou_Thread)
                kaisu += 1
                rtxtState.Text = rtxtState.Text & Now.ToString & "・・・投稿処理中" _
                                & "(" & kaisu.ToString & "回目)です。" & vbCrLf
                DrawEvents()

                ' Reset before each start so a flag left by an earlier attempt cannot end the
                ' polling early.
                clsKijiToukou.EndFlg = False
                m_thrKijiToukou.Start()
                m_thrKijiToukou.Join(nTimeout)

                ' After Join returns, this keeps polling once a second while the thread is still
                ' alive, running or waiting on the network, and stops early only when EndFlg is set.
                Do While m_thrKijiToukou.IsAlive

                    Threading.Thread.Sleep(1000)

                    If clsKijiToukou.EndFlg = True Then
                        Exit Do
                    End If

                Loop

                ' Success is judged only by an empty error message, which is cleared before the
                ' first try and after each failure so every try starts clean.
                If clsKijiToukou.parclsErrorMan.LastErrorMsg = "" Then
                    TouKourslt = True
                    Exit Try
                Else
                    ' The logged message is the global one, which Clear then empties for the next
                    ' try.
                    g_clsFileMan.WriteFile(g_clsBLogAPI.GetErrorLogFile(), Now.ToString() _
                            & " " & "dlgCancel.vb".PadRight(10) & "-" & "Timer1_Tick".PadRight(20) _
                            & ": " & g_clsErrorMan.LastErrorMsg)
                    rtxtState.Text = rtxtState.Text & Now.ToString & "・・・投稿処理失敗" _
                                        & "(" & kaisu.ToString & "回目)" & vbCrLf
                    g_clsErrorMan.Clear()
                End If

            Loop


        Catch ex As Exception


        Finally

            ' Finally also runs after Exit Try on success, so the result lines always appear, with
            ' kaisu as the number of tries made.
            clsKijiToukou.EndFlg = False
            '成否情報
            If TouKourslt = True Then
                rtxtState.Text = rtxtState.Text & Now.ToString & "・・・投稿処理正常終了しました。" & vbCrLf
            Else
                rtxtState.Text = rtxtState.Text & Now.ToString & "・・・投稿処理に失敗しました。　" & vbCrLf
                rtxtState.Text = rtxtState.Text & "                  　　　試行回数" & kaisu.ToString & "回" & vbCrLf
            End If

            rtxtState.Text = rtxtState.Text & Now.ToString & "      投稿処理終了" & vbCrLf


        End Try

    End Sub

    Private Sub Retry_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Retry_Button.Click

        ' Re-enabling the timer repeats the whole cycle with the stored settings; the status text
        ' is reset and the try count starts again from zero.
        Timer1.Enabled = True

    End Sub

End Class
