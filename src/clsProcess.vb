' Looks for another running process with the same name as the current one and brings its main
' window forward through two user32 calls declared here. ShowPrevProcess returns True after
' handling the first such process and False when the current process is the only one.
Imports System.Runtime.InteropServices

Public Class clsProcess
    <DllImport("USER32.DLL", CharSet:=CharSet.Auto)> _
    Private Shared Function ShowWindow( _
        ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Integer
    End Function

    <DllImport("USER32.DLL", CharSet:=CharSet.Auto)> _
        Private Shared Function SetForegroundWindow( _
        ByVal hWnd As IntPtr) As Boolean
    End Function

    Const SW_NORMAL As Integer = 1

    Public Shared Function ShowPrevProcess() As Boolean

        ShowPrevProcess = False
        '自分のプロセスを取得する
        Dim myProcess As Process = Process.GetCurrentProcess()
        '自分を含むすべてのプロセスを検索する
        Dim ps() As Process = _
            Process.GetProcessesByName(myProcess.ProcessName)
        '自分のプロセス以外をすべて列挙する
        Dim myPid As Integer = myProcess.Id

        Dim p As Process
        For Each p In ps
            ' Skips the current process by its id, so only an earlier instance is restored and
            ' activated.
            If p.Id <> myPid Then
                Call ShowWindow(p.MainWindowHandle, SW_NORMAL)
                '起動しているプロセスの全面に表示
                Call SetForegroundWindow(p.MainWindowHandle)
                Return True
            End If
        Next p

    End Function
End Class
