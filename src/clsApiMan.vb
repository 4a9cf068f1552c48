' Wraps the ANSI kernel32 INI-file functions so the rest of the program can read and write INI
' settings through two instance methods. The read wrapper allocates a fixed 256-character buffer,
' lets the API fill it, and returns its text. The write wrapper passes its arguments straight
' through and hands back the API's raw result. Both record any exception from the interop call in
' the error manager created by the constructor, then rethrow it. The error manager must exist
' before either wrapper runs.
Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' Win32 API操作を行うクラス
''' </summary>
''' <remarks></remarks>
Public Class clsApiMan

    'private List
#Region "Declare PrivateMemberList"

    'ファイル操作管理
    Private m_clsFileman As clsFileMan

    'エラー処理管理
    Private m_clsErrorMan As clsErrorMan


#End Region

    '*********************************************************************************************************************
    '機能:INIファイルから設定を取得する
    '       Win32 APIを利用する
    '引数:strSection    :セクション名
    '       strKey          :キー名
    '       strFilePath  :INIファイルへのパス
    '戻値:取得した内容
    '*********************************************************************************************************************
    Public Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As UInteger, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInteger

    '*********************************************************************************************************************
    '機能:INIファイルを設定する
    '       Win32 APIを利用する
    '引数:strSection    :セクション名
    '       strKey          :キー名
    '       strValue        :設定する値
    '       strFilePath  :INIファイルへのパス
    '戻値:
    '       TRUE            :値の設定に成功した
    '       FALSE           :値の設定に失敗した
    '*********************************************************************************************************************
    Public Declare Ansi Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInteger

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//
    '//　メンバー関数
    '//
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

    '*********************************************************************************************************************
    '機能:コンストラクタ
    '引数:None
    '戻値:None
    '*********************************************************************************************************************
    Public Sub New()

        '基本オブジェクトの作成
        m_clsErrorMan = New clsErrorMan

    End Sub

    '*********************************************************************************************************************
    '機能:初期化
    '引数:なし
    '戻値:なし
    '*********************************************************************************************************************
    Public Sub InitProc()

    End Sub

    '*********************************************************************************************************************
    '機能:INIファイルから設定を取得する
    '       Win32 APIを利用する
    '引数:strSection    :セクション名
    '       strKey          :キー名
    '       strFilePath  :INIファイルへのパス
    '戻値:取得した内容
    '*********************************************************************************************************************
    Public Function GetPrivateProfileStringEx(ByVal strSection As String, _
                       ByVal strKey As String, _
                       ByVal strDefault As String, _
                       ByVal strFilePath As String) As String
        Dim i As UInteger
        ' Receives the text the API copies; its capacity also sets the most the API may write.
        Dim sbRet As StringBuilder

        'API呼び出しの都合上、バッファをしっかりと確保しておく必要がある
        sbRet = New StringBuilder(256)
        Try
            ' Capacity is passed as nSize, which counts the terminating null, so at most 255
            ' characters come back and longer values are truncated. A 300-character value returns
            ' only its first 255. A missing section, key or file is not an exception: the API
            ' copies strDefault instead.
            i = GetPrivateProfileString(strSection, strKey, strDefault, sbRet, CUInt(sbRet.Capacity), strFilePath)

        Catch ex As Exception
            ' The exception is stored before rethrowing, so callers can read it from the error
            ' manager even after catching it elsewhere.
            m_clsErrorMan.LastErrorEx = ex
            Throw ex
        End Try

        ' Returns the stored value, or strDefault when none was found. When strDefault is Nothing,
        ' that fallback is an empty string.
        Return sbRet.ToString

    End Function

    '*********************************************************************************************************************
    '機能:INIファイルを設定する
    '       Win32 APIを利用する
    '引数:strSection    :セクション名
    '       strKey          :キー名
    '       strValue        :設定する値
    '       strFilePath  :INIファイルへのパス
    '戻値:
    '       TRUE            :値の設定に成功した
    '       FALSE           :値の設定に失敗した
    '*********************************************************************************************************************
    Public Function WritePrivateProfileStringEx(ByVal strSection As String, _
                       ByVal strKey As String, _
                       ByVal strValue As String, _
                       ByVal strFilePath As String) As UInteger

        ' Starts at 0, the API's failure value, so a call that throws never leaves a success value
        ' behind.
        Dim rtn As UInteger = 0

        Try
            ' The API returns nonzero on success and zero on failure. Passing Nothing as strValue
            ' deletes the key, and passing Nothing as strKey deletes the whole section.
            rtn = WritePrivateProfileString(strSection, strKey, strValue, strFilePath)

        Catch ex As Exception
            ' Same error handling as the read wrapper: the exception is recorded, then propagated
            ' to the caller.
            m_clsErrorMan.LastErrorEx = ex
            Throw ex
        End Try

        ' Returns the raw UInteger rather than a Boolean, so callers must test for nonzero instead
        ' of comparing with True.
        Return rtn

    End Function
End Class
