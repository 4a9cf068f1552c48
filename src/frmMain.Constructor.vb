Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナ で生成されたコード "

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose, never from the
            ' finalizer. The components container stays Nothing when the form holds no designer
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is still released even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。

#End Region


    ''' <summary>
    '''ブログ ファイル処理用インデックス
    ''' </summary>
    Private m_BlogFileIndex As Integer = -1

    ''' <summary>
    ''' 記事処理ファイル処理用インデックス
    ''' </summary>
    Private m_KijiFileIndex As Integer = -1

    ''' <summary>
    '''記事用INF処理用インデックス
    ''' </summary>
    Private m_KijiInfIndex As Integer = -1

    ''' <summary>
    ''' ブログ ファイル投稿処理用インデックス 
    ''' </summary>
    Private m_BlogFileToukouIndex As Integer = -1

    ''' <summary>
    '''ブログINF投稿処理用インデックス
    ''' </summary>
    Private m_BLogInfToukouIndex As Integer = -1

    ''' <summary>
    ''' 記事処理ファイル投稿処理用インデックス
    ''' </summary>
    Private m_KijiFileToukouIndex As Integer = -1

    ''' <summary>
    '''記事用INF投稿処理用インデックス
    ''' </summary>
    Private m_KijiInfToukouIndex As Integer = -1


End Class
