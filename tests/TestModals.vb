Imports System.Diagnostics
Imports System.Net

''' <summary>
''' While it lives, a timer that ticks inside the program's modal loops answers its modal windows:
''' a message box with Answer (None: its first button, OK or Yes), Mono's own FileDialog with
''' FileName and its Open/Save button, dlgCancel at the end of each run with 再投稿 (Retries times)
''' and then 戻る; dlgKijiView and frmPreview are closed. What each one showed is kept in Shown.
''' </summary>
Friend Class ModalAnswerer
    Implements IDisposable
    Private WithEvents m_Timer As New Timer With {.Interval = 100}
    Public ReadOnly Shown As New List(Of String)
    Public Answer As DialogResult
    Public FileDialog As FileDialog
    Public FileName As String
    Public Retries As Integer

    Public Sub New()
        m_Timer.Start()
    End Sub

    ''' <summary>Runs action while the boxes are answered with answer; returns what they showed.</summary>
    Public Shared Function During(ByVal action As Action, Optional ByVal answer As DialogResult = DialogResult.None) As List(Of String)
        Using m As New ModalAnswerer With {.Answer = answer}
            action()
            Return m.Shown
        End Using
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        ' A copy: answering a box takes it out of OpenForms at once.
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Visible Then Continue For
            Select Case frm.GetType().Name
                Case "MessageBoxForm"
                    If frm.DialogResult <> DialogResult.None Then Continue For
                    ' Mono's message box keeps its text in this field.
                    Shown.Add(Field(frm, "msgbox_text").ToString())
                    If Answer = DialogResult.None Then frm.Controls.OfType(Of Button)().First().PerformClick() Else frm.DialogResult = Answer
                Case "dlgKijiView"
                    Shown.Add(CType(frm, dlgKijiView).txtKijiView.Text)
                    frm.Close()
                Case "frmPreview"
                    Shown.Add(CType(frm, frmPreview).lblUrl.Text)
                    frm.Close()
                Case "dlgCancel"
                    Dim dlg As dlgCancel = CType(frm, dlgCancel)
                    If Not dlg.rtxtState.Text.Contains("投稿処理終了") Then Continue For
                    Shown.Add(dlg.rtxtState.Text)
                    dlg.rtxtState.Text = ""
                    If Retries > 0 Then Retries -= 1 : dlg.Retry_Button.PerformClick() Else dlg.OK_Button.PerformClick()
                Case Else
                    If FileDialog IsNot Nothing AndAlso frm Is Field(FileDialog, "form") Then
                        CType(Field(FileDialog, "fileNameComboBox"), ComboBox).Text = FileName
                        CType(Field(FileDialog, "openSaveButton"), Button).PerformClick()
                    End If
            End Select
        Next
    End Sub

    ''' <summary>A private field of Mono's own classes, declared on the object's type or a base.</summary>
    Private Shared Function Field(ByVal obj As Object, ByVal name As String) As Object
        Dim t As Type = obj.GetType()
        While t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            t = t.BaseType
        End While
        Return t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class

''' <summary>
''' The stand-in server (stubs/server) on a free port, reached as the default proxy while it lives.
''' Requests keeps the GET lines it logs.
''' </summary>
Friend Class StubServer
    Implements IDisposable
    Private ReadOnly m_Process As New Process
    Private ReadOnly m_OldProxy As IWebProxy = WebRequest.DefaultWebProxy
    Public ReadOnly Requests As New List(Of String)

    Public Sub New()
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ' tests/bin/<Configuration>/net48 -> stubs/server/bin/<Configuration>/net48
        Dim exe As String = Path.GetFullPath(Path.Combine(TestFiles.ExeFolder, "..", "..", "..", "..", "stubs", "server", "bin",
                                                          Path.GetFileName(Path.GetDirectoryName(TestFiles.ExeFolder)), "net48", "StubServer.exe"))
        Dim listening As New Threading.ManualResetEvent(False)
        m_Process.StartInfo = New ProcessStartInfo("mono", """" & exe & """ --port " & port) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        AddHandler m_Process.OutputDataReceived,
            Sub(s, e)
                If e.Data Is Nothing Then Return
                If e.Data.StartsWith("StubServer listening") Then listening.Set()
                If e.Data.StartsWith("GET ") Then SyncLock Requests : Requests.Add(e.Data) : End SyncLock
            End Sub
        m_Process.Start()
        m_Process.BeginOutputReadLine()
        Assert.True(listening.WaitOne(20000), "the stand-in server did not start")
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WebRequest.DefaultWebProxy = m_OldProxy
        m_Process.Kill()
        m_Process.WaitForExit()
    End Sub
End Class
