' Runs startup for a blog-writing desktop tool and holds the module-level helpers its forms call.
' main allows one running instance, g_ProcInit builds the global manager objects in a fixed order,
' and the main form is then shown modally. The file update helpers copy a file into the temp
' folder, rewrite it, and copy the backup back if anything throws. RestApi_Get builds a request
' URL for a service index, fetches it with ProcGet, and passes the text to a per-service builder
' that cuts fields out between start and end tag constants and emits escaped HTML shaped by
' g_iButtonCheck. The rewrite functions load replacement rules through SetReplaceInf and apply
' them in a fixed order with ReplaceSeiki_ReWrite.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web

Module modBlogWork
    ''' <summary>
    ''' g_iButtonCheck is compared with these two values in the youtube, rakuten and amazon
    ''' builders. g_iLnk1 selects link markup with media and g_iLnk2 selects the plain URL text.
    ''' </summary>
    Public Const g_iLnk1 As Integer = 0
    Public Const g_iLnk2 As Integer = 1

    '***********************************************
    '   グローバル変数定義
    '***********************************************
    Public g_UpdateFlg_BlogInf As Boolean = False
    Public g_UpdateFlg_Sort As Boolean = False
    ''' <summary>
    ''' Each table constant is split on commas once, when the module is first used, so each array
    ''' holds one element per comma-separated entry of its table.
    ''' </summary>
    Public g_Size() As String = SIZE_TABLE.Split(",")
    Public g_ColorWord() As String = COLORWORD_TABLE.Split(",")
    Public g_ColorValue() As String = COLORVALUE_TABLE.Split(",")

    ''' <summary>
    ''' Sets the output form of GetYoutubeInf, GetRakutenInf and GetAmazonInf. It starts at 0, which
    ''' equals g_iLnk1, so link markup is the default until a form changes it.
    ''' </summary>
    Public g_iButtonCheck As Integer

    ''' <summary>
    ''' STAThread gives the UI thread a single-threaded apartment, which Windows Forms needs for
    ''' dialogs and shell interaction.
    ''' </summary>
    <STAThread()> _
    Public Sub main()
        ' When ShowPrevProcess reports True, this process ends without initialising anything or
        ' showing a window of its own.
        If clsProcess.ShowPrevProcess = True Then Exit Sub
        Dim bResult As Boolean = False
        Try
            ' Exceptions from g_ProcInit are dropped here. bResult then stays False, and the
            ' LastErrorMsg set there is shown.
            bResult = g_ProcInit()
        Catch ex1 As Exception
        End Try

        ' A False result covers both a stage that reported failure and an exception swallowed
        ' above. Either way the text shown is whatever g_clsErrorMan holds.
        If bResult = False Then
            MessageBox.Show(g_clsErrorMan.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Try
            ' ShowDialog blocks until the main form closes, so the application ends when that form
            ' is dismissed. An exception escaping the form is reported with the current
            ' LastErrorMsg, not with the exception's own message.
            frmMain.ShowDialog()
        Catch ex2 As Exception
            MessageBox.Show(g_clsErrorMan.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    '***********************************************
    '   関数名  ：ProcInit()
    '   機能    ：メソッドの起動処理を行います。
    '   返り値  ：True: 処理成功、False：処理失敗
    '***********************************************
    Public Function g_ProcInit() As Boolean
        ' Stays False until all three stages (ini, article API, blog API) succeed. A stage that
        ' reports False copies its own error text into g_clsErrorMan and returns at once, so later
        ' stages never run.
        Dim bResult As Boolean = False

        ' The managers are created before any Try block, and g_clsErrorMan must exist before the
        ' first stage so that every failure path below has somewhere to put its message.
        g_clsFileMan = New clsFileMan
        g_clsErrorMan = New clsErrorMan
        g_clsApiMan = New clsApiMan
        g_clsEncryption = New clsEncryption

        Try
            ' InitProc gets the folder of the running assembly, so settings are found beside the
            ' executable whatever the current working directory is.
            g_clsIniInf = New clsIniInf
            If g_clsIniInf.InitProc(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)) = False Then
                g_clsErrorMan.LastErrorMsg = g_clsIniInf.ErrInf.LastErrorMsg
                Return bResult
            End If
        Catch ex As Exception
            ' This stage writes no log line, unlike the two stages below, because the error log
            ' path comes from g_clsIniInf, which has not finished loading at this point.
            g_clsErrorMan.LastErrorMsg = "起動処理に失敗しました。"
            Throw ex
        End Try
        ' Both paths come from the ini file, so these calls must follow the first stage. Every
        ' later backup, preview file and log line depends on them.
        g_clsFileMan.MakeFolder(g_clsIniInf.TmpFolderPath)
        g_clsFileMan.SetErrorLogFilePath(g_clsIniInf.ErrorLogFilePath)

        Try
            ' clsKijiApi takes the log path at construction and its default folder in InitProc,
            ' and both values come from the ini stage above.
            g_clsKijiApi = New clsKijiApi(g_clsIniInf.ErrorLogFilePath)
            If g_clsKijiApi.InitProc(g_clsIniInf.DefaultKijiFolderPath) = False Then
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg()
                Return bResult
            End If
        Catch ex As Exception
            g_clsErrorMan.LastErrorMsg = "起動処理に失敗しました。"
            ' Each log line holds the current time, the declaring type padded to 10 characters, a
            ' dash, the method name padded to 20, and the exception message. PadRight only pads,
            ' so longer names are kept whole. The same line format is repeated in every Catch in
            ' this module.
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try


        Try
            ' The blog API stage needs the API definition file, the collection of service names
            ' and the default blog folder, all read by the ini stage.
            g_clsBLogAPI = New clsBlogAPI(g_clsIniInf.ErrorLogFilePath)
            If g_clsBLogAPI.InitProc(g_clsIniInf.ApiInfFilePath, g_clsIniInf.ServiceNameCollection, g_clsIniInf.DefaultBlogFolderPath) = False Then
                g_clsErrorMan.LastErrorMsg = g_clsBLogAPI.ErrInf.LastErrorMsg()
                Return bResult
            End If
        Catch ex As Exception
            g_clsErrorMan.LastErrorMsg = "起動処理に失敗しました。"
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        bResult = True
        Return bResult
    End Function

    '***********************************************
    '   関数名  ：g_UpdateBlogInf()
    '   機能    ：ブログ設定情報を更新します。
    '   引数    ：path      ：  記事INFファイルのパス
    '   　　　　：aryList   ：  コレクション　内容はCSVファイルのレコードの配列
    '***********************************************
    Public Function g_UpdateBlogInf(ByVal strSourceFilePath As String, ByRef aryList As ArrayList) As Boolean
        ' True is returned only when every record has been written. A failure never returns False:
        ' it shows a message, restores the backup if one was made, and rethrows to the caller.
        Dim result As Boolean = False
        Dim bBkResult As Boolean = False
        Dim strTargetFilePath, strBuff As String

        strBuff = ""
        ' The backup keeps only the source file name, inside the temp folder, so sources with the
        ' same name in different folders use the same backup path.
        strTargetFilePath = g_clsIniInf.TmpFolderPath & "\" & Path.GetFileName(strSourceFilePath)

        ' The wait cursor and status text are set here and cleared again on both the success path
        ' and the Catch path.
        Application.UseWaitCursor = True
        frmMain.lblStatus.Text = "ブログファイルの更新中です・・・"

        Try
            With g_clsFileMan
                ' The copy must succeed before the original is deleted. bBkResult records that a
                ' backup exists, so the Catch restores only when there is a real copy to restore.
                .CopyFile(strSourceFilePath, strTargetFilePath)
                bBkResult = True
                .FileDelete(strSourceFilePath)
                Dim i As Integer
                For i = 0 To aryList.Count - 1
                    strBuff = strBuff & aryList(i)
                Next
                .FileDelete(strSourceFilePath)

                Dim strField() As String
                ' Each record is split on commas. Unless its first field equals
                ' CHECK_BLOGFILEINF_1, that field is replaced by the record's 1-based position.
                ' Example: records whose first fields are 7, 2 and 9 become 1, 2 and 3. aryList is
                ' ByRef and changed in place, so the caller sees the renumbered records.
                For i = 0 To aryList.Count - 1
                    strField = (aryList(i).ToString).Split(",")
                    If strField(0) <> CHECK_BLOGFILEINF_1 Then
                        strField(0) = (i + 1).ToString
                        aryList(i) = Join(strField, ",")
                    End If
                    ' Records are written one WriteFile call at a time, in list order, to the path
                    ' that was deleted above.
                    .WriteFile(strSourceFilePath, aryList(i).ToString)
                Next

                ' The backup is removed only after the last record is written. If any earlier step
                ' throws, the backup stays in place for the restore in the Catch.
                .FileDelete(strTargetFilePath)
            End With
            result = True
        Catch ex As Exception
            ' Copying the backup over the source undoes a partly written file. If the failure came
            ' before the copy finished, bBkResult is still False and the source is left as it was.
            If bBkResult = True Then Call g_clsFileMan.CopyFile(strTargetFilePath, strSourceFilePath)
            MessageBox.Show("ブログファイルの更新に失敗しました。" & vbNewLine & ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Application.UseWaitCursor = False
            frmMain.lblStatus.Text = ""
            Throw ex
        End Try
        Application.UseWaitCursor = False
        frmMain.lblStatus.Text = ""
        Return result
    End Function

    '***********************************************
    '   関数名  ：g_UpdateKijiInf()
    '   機能    ：記事INFファイルを更新します。
    '   引数    ：path  ：  記事INFファイルのパス
    '   　　　　：kiji  ：  書き込み記事文字列
    '***********************************************
    Public Function g_UpdateKijiInf(ByVal strSourceFilePath As String, ByVal strKiji As String, ByVal strTitle As String, ByVal strDate As String) As Boolean
        ' Uses the same backup, delete, write and restore sequence as g_UpdateBlogInf, but writes
        ' a single article file instead of a record list.
        Dim result As Boolean = False
        Dim bBkResult As Boolean = False
        Dim strTargetFilePath, strBuff As String

        ' The backup path is built as in g_UpdateBlogInf, from the temp folder and the source file
        ' name.
        strTargetFilePath = g_clsIniInf.TmpFolderPath & "\" & Path.GetFileName(strSourceFilePath)

        Application.UseWaitCursor = True
        frmMain.lblStatus.Text = "記事ファイルの更新中です・・・"

        Try
            With g_clsFileMan
                .CopyFile(strSourceFilePath, strTargetFilePath)
                bBkResult = True
                .FileDelete(strSourceFilePath)
                ' The file holds the title on its first line, the date on its second and the
                ' article body after that. The title and date stay on one line each only if
                ' neither contains a line break.
                strBuff = strTitle & vbNewLine & strDate & vbNewLine & strKiji
                .WriteFile(strSourceFilePath, strBuff)
                .FileDelete(strTargetFilePath)
            End With
            result = True
        Catch ex As Exception
            If bBkResult = True Then Call g_clsFileMan.CopyFile(strTargetFilePath, strSourceFilePath)
            MessageBox.Show("記事ファイルの更新に失敗しました。" & vbNewLine & ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Application.UseWaitCursor = False
            frmMain.lblStatus.Text = ""

            Throw ex
        End Try

        Application.UseWaitCursor = False
        frmMain.lblStatus.Text = ""
        Return result
    End Function

    '***********************************************
    '   関数名  ：CreatePreviewFile()
    '   機能    ：Htmlファイルを作成します。
    '***********************************************
    Public Function CreatePreviewFile(ByVal strKiji As String, ByVal htmlName As String) As String
        ' On success this returns the full path of the written HTML file. On failure it logs the
        ' error and rethrows, so the empty initial value is never returned.
        Dim strResult As String
        Dim strBuff As String = ""
        strResult = ""

        Try
            With g_clsFileMan

                Dim strTargetFilePath As String = g_clsIniInf.TmpFolderPath & "\" & htmlName
                ' The previous preview is deleted first, so the file holds only the article passed
                ' to this call.
                .FileDelete(strTargetFilePath)
                ' The article is wrapped only in html tags. No head section or encoding
                ' declaration is added.
                strBuff = "<html>" & strKiji & "</html>"
                .WriteFile(strTargetFilePath, strBuff)
                strResult = strTargetFilePath
            End With
        Catch ex As Exception
            g_clsErrorMan.LastErrorMsg = "起動処理に失敗しました。"
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    '***********************************************
    '   関数名  ：GetRowNum()
    '   機能    ：改行数をカウントする
    '***********************************************
    Public Function g_GetRowNum(ByVal val As String) As Integer
        ' Counts lines the way StringReader.ReadLine splits them: CR, LF and CRLF each end a line,
        ' and a trailing line break does not add an empty line. Example: "a" CRLF "b" CRLF gives
        ' 2, "a" CRLF "b" also gives 2, and "" gives 0. A Nothing argument makes the StringReader
        ' constructor throw, and that is logged and rethrown.
        Dim iResult As Integer = 0

        Try
            Dim iCnt As Integer = 0
            Dim sr As New StringReader(val)
            While True
                If sr.ReadLine() Is Nothing Then
                    Exit While
                End If
                iCnt = iCnt + 1
            End While
            iResult = iCnt
        Catch ex As Exception
            g_clsErrorMan.LastErrorMsg = "起動処理に失敗しました。"
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return iResult
    End Function

    '******************************************************************************************************************
    '   関数名  ：RestApi_Get
    '   機能    ：RestApi経由でデータを取得します。
    '   引数    ：index     : APIインデックス
    '   　　　　：strKeyword: 検索キーワード
    '　　　　　　iNum      : 取得件数
    '   返り値  ：文字列
    '******************************************************************************************************************
    Public Function RestApi_Get(ByVal index As Integer, ByVal strKeyword As String, _
                               ByRef iNum As Integer, ByVal strEncCode As String) As String
        ' iNum goes in as the number of items wanted and comes back as the number actually parsed,
        ' because each builder writes it ByRef. strEncCode names the encoding ProcGet uses to
        ' decode the response.
        Dim strResult As String
        strResult = ""

        Try
            Dim strRequestString As String = ""
            ' The Boolean result is ignored. For an index that matches no case, strRequestString
            ' stays empty, and WebRequest.Create inside ProcGet throws on the empty URI.
            GetRequestString(index, iNum, strKeyword, strRequestString)
            Dim val As String = ProcGet(index, strRequestString, strEncCode)
            ' There is no case for rakuten_aff here or in GetRequestString.
            Select Case index
                Case ENUM_RESTAPIINDEX.yahoo
                    strResult = GetYahooInf(val, iNum)
                Case ENUM_RESTAPIINDEX.google
                    strResult = GetGoogleInf(val, iNum)
                Case ENUM_RESTAPIINDEX.RssNavi
                    strResult = GetRSSNAVIInf(val, iNum)
                Case ENUM_RESTAPIINDEX.youtube
                    strResult = GetYoutubeInf(val, iNum)
                Case ENUM_RESTAPIINDEX.rakuten
                    strResult = GetRakutenInf(val, iNum)
                Case ENUM_RESTAPIINDEX.amazon
                    strResult = GetAmazonInf(val, iNum)
            End Select

        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    '******************************************************************************************************************
    '   関数名  ：GetRequestString
    '   機能    ：リクエストとなる文字列を作成する
    '   引数    ：index     : APIインデックス
    '   　　　　：strKeyWord: 検索キーワード
    '　　　　　　iNum      : 取得件数
    '   返り値  ：True: 処理成功
    '******************************************************************************************************************
    Private Function GetRequestString(ByVal index As Integer, ByVal iNum As Integer, _
                                      ByVal strKeyWord As String, ByRef strRequest As String) As Boolean
        ' Builds the full URL in strRequest by joining an endpoint constant with name=value
        ' parameters. Keywords go through HttpUtility.UrlEncode, so spaces and non-ASCII text
        ' survive in the query. True is returned whenever nothing throws, even when index matches
        ' no case.
        Dim bResult As Boolean = False

        Try
            Dim strHead As String = ""
            Dim strDevID As String = ""
            Dim strAffiliateID As String = ""
            Dim strKeywordName As String = ""
            Dim strVer As String = ""
            Dim strNum As String = ""
            Dim strSort As String = ""
            Dim strTag As String = ""

            Select Case index
                Case ENUM_RESTAPIINDEX.yahoo 'Yahoo!ウェブ検索
                    ' Each case appends its first parameter directly to the endpoint constant
                    ' (RssNavi adds an ampersand first), so each endpoint constant must already
                    ' end with its own query separator.
                    strHead = YAHOO_ENDPOINT
                    ' The yahoo case reads DEV_ID with no dummy fallback, so an empty setting
                    ' sends an empty ID parameter.
                    strDevID = YAHOO_ID & g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.yahoo)
                    strKeywordName = YAHOO_KEYWORD & HttpUtility.UrlEncode(strKeyWord)
                    strRequest = strHead & strDevID & "&" & strKeywordName
                Case ENUM_RESTAPIINDEX.google 'Google
                    strHead = GOOGLE_ENDPOINT
                    strKeywordName = GOOGLE_KEYWORD & HttpUtility.UrlEncode(strKeyWord)
                    ' The google request fixes the result count at 100 instead of using iNum.
                    ' GetGoogleInf then reads at most iNum items from the page.
                    strRequest = strHead & "NUM=100&" & strKeywordName & "&as_qdr=d&lr=lang_ja"
                Case ENUM_RESTAPIINDEX.RssNavi 'RSSNAVI
                    strHead = RSSNAVI_ENDPOINT
                    strKeywordName = RSSNAVI_KEYWORD & HttpUtility.UrlEncode(strKeyWord)
                    ' RssNavi is the only case that passes iNum to the service.
                    strNum = RSSNAVI_NUM & iNum.ToString
                    strRequest = strHead & "&" & strNum & "&" & strKeywordName
                Case ENUM_RESTAPIINDEX.youtube 'Youtube
                    strHead = YOUTUBE_ENDPOINT
                    strDevID = YOUTUBE_METHOD
                    ' When no personal ID is configured, DEV_ID_DUMMY supplies the value. The
                    ' rakuten and amazon cases use the same fallback.
                    If g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.youtube) = "" Then
                        strAffiliateID = YOUTUBE_ID & g_clsIniInf.DEV_ID_DUMMY(ENUM_RESTAPIINDEX.youtube)
                    Else
                        strAffiliateID = YOUTUBE_ID & g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.youtube)
                    End If
                    strVer = ""
                    strKeywordName = YOUTUBE_KEYWORD & System.Web.HttpUtility.UrlEncode(strKeyWord)
                    strRequest = strHead & strDevID & "&" & strAffiliateID & "&" & strKeywordName
                Case ENUM_RESTAPIINDEX.rakuten '楽天
                    strHead = RAKUTEN_ENDPOINT
                    strDevID = RAKUTEN_METHOD
                    If g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.rakuten) = "" Then
                        strAffiliateID = RAKUTEN_ID & g_clsIniInf.DEV_ID_DUMMY(ENUM_RESTAPIINDEX.rakuten)
                    Else
                        strAffiliateID = RAKUTEN_ID & g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.rakuten)
                    End If
                    ' The rakuten_aff slot is read only as this extra parameter of the rakuten case,
                    ' just as amazon_aff is for the amazon case.
                    strVer = RAKUTEN_AFFILIATEID & g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.rakuten_aff)
                    strNum = "version=2007-03-28"
                    strKeywordName = RAKUTEN_KEYWORD & System.Web.HttpUtility.UrlEncode(strKeyWord)
                    ' The sort value is URL-encoded like the keyword, although plain letters pass
                    ' through UrlEncode unchanged.
                    strSort = RAKUTEN_SORT & System.Web.HttpUtility.UrlEncode("random")
                    strRequest = strHead & strAffiliateID & "&" & strVer & "&" & strDevID & "&" & strNum & "&" & strKeywordName & "&" & strSort

                Case ENUM_RESTAPIINDEX.amazon 'Amazon商品検索API
                    strHead = AMAZON_ENDPOINT
                    strDevID = AMAZON_METHOD
                    If g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.amazon) = "" Then
                        strAffiliateID = AMAZON_ID & g_clsIniInf.DEV_ID_DUMMY(ENUM_RESTAPIINDEX.amazon)
                    Else
                        strAffiliateID = AMAZON_ID & g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.amazon)
                    End If
                    strVer = "Version=2007-10-29"
                    ' Like the rakuten_aff value, the amazon_aff tag has no dummy fallback, so an
                    ' empty setting sends an empty tag parameter.
                    strTag = AMAZON_AFFILIATEID & g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.amazon_aff)
                    strKeywordName = AMAZON_KEYWORD & System.Web.HttpUtility.UrlEncode(strKeyWord)
                    strRequest = strHead & strDevID & "&" & strAffiliateID & "&" & strVer & "&" & _
                        strTag & "&" & "Operation=ItemSearch&SearchIndex=Blended&" & strKeywordName & "&" & "ResponseGroup=Medium"

            End Select
            bResult = True
        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                                   Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return bResult
    End Function

    '******************************************************************************************************************
    '   関数名  ：ProcGet()
    '   機能    ：指定されたURL(rakutenURL)をGetします。
    '   引数    ：URL       ：GETしたいURL
    '   返り値  ：返ってきた文字列
    '******************************************************************************************************************
    Private Function ProcGet(ByVal index As Integer, ByVal strRequest As String, ByVal strEncChar As String) As String
        ' Performs a blocking GET and returns the whole response body as one string, decoded with
        ' the encoding named by strEncChar.
        Dim strResult As String
        strResult = ""

        Try
            Dim req As WebRequest
            Dim st As Stream
            Dim sr As StreamReader
            Dim enc As System.Text.Encoding
            Dim val As String

            req = System.Net.WebRequest.Create(strRequest)
            req.Proxy.Credentials = New System.Net.NetworkCredential("ユーザ名", "パスワード")
            ' The response is closed on every path, an error included.
            Using res As WebResponse = req.GetResponse()

                st = res.GetResponseStream()
                ' Encoding.GetEncoding throws for a name it does not recognise, and that lands in
                ' the general Catch below. Correct decoding depends on the caller naming the
                ' charset the service actually sends.
                enc = System.Text.Encoding.GetEncoding(strEncChar)
                sr = New StreamReader(st, enc)
                ' ReadToEnd holds the entire response in memory before any parsing starts.
                val = sr.ReadToEnd()
                sr.Close()
                st.Close()
                strResult = val
            End Using
        Catch ex As WebException
            ' A WebException (an HTTP error status, a timeout or a failed name lookup) is logged
            ' and rethrown exactly like any other exception. The separate Catch only keeps the two
            ' kinds apart in the code.
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    '******************************************************************************************************************
    '   関数名  ：GetRSSNAVIInf
    '   機能    ：指定されたValからリンク一覧を作成する
    '   引数    ：val       : HTML
    '   　　　　：iNum      : 取得件数     ：規定値：0
    '   返り値  ：文字列
    '（値の戻りを行う）
    '******************************************************************************************************************
    Private Function GetRSSNAVIInf(ByVal val As String, ByRef piNum As Integer) As String
        ' Builds an HTML list of title and description pairs by scanning val with a forward-moving
        ' cursor. Each item needs a title section followed by a description section, each cut out
        ' between its start and end tag constants.
        Dim strResult As String
        strResult = ""
        Try
            Dim Start, Ende As Integer
            Dim glPos As Integer = 0

            Dim iCnt As Integer '記事数カウント用変数
            Dim strTitle() As String
            Dim strDesc() As String
            iCnt = 0


            strResult = ""
            Start = 0
            iCnt = 0

            ' ReDim takes an upper bound, so each array gets piNum + 1 slots and only indexes 0 to
            ' piNum - 1 are used. With piNum 0 the loop does not run, the result is empty and
            ' piNum stays 0.
            ReDim strTitle(piNum)
            ReDim strDesc(piNum)


            For i As Integer = 0 To piNum - 1
                ' glPos only moves forward. Each search starts after the previous end tag, so
                ' items are read in document order and none is read twice.
                Start = val.IndexOf(RSSNAVI_TAG_TITLE_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + RSSNAVI_TAG_TITLE_S.Length

                Ende = val.IndexOf(RSSNAVI_TAG_TITLE_E, Start)
                If Ende < 0 Then Exit For
                strTitle(i) = val.Substring(Start, Ende - Start)
                ' The extra + 1 skips one character after the end tag. A start tag that begins on
                ' that exact next character is therefore not found at that position, and the
                ' search moves on to the next occurrence.
                glPos = Ende + RSSNAVI_TAG_TITLE_E.Length + 1

                Start = val.IndexOf(RSSNAVI_TAG_DESCRIPTION_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + RSSNAVI_TAG_DESCRIPTION_S.Length

                Ende = val.IndexOf(RSSNAVI_TAG_DESCRIPTION_E, Start)
                If Ende < 0 Then Exit For
                strDesc(i) = val.Substring(Start, Ende - Start)

                ' iCnt goes up only after both title and description are found. A title with no
                ' description after it is dropped, and the loop ends there.
                iCnt = iCnt + 1
                glPos = Ende + RSSNAVI_TAG_DESCRIPTION_E.Length + 1
            Next
            For i As Integer = 0 To iCnt - 1
                ' Each item becomes the escaped title, a br tag, the escaped description and two
                ' br tags. The vbNewLine pairs only lay out the source text and do not affect the
                ' rendered page.
                strResult = strResult & HtmlText(strTitle(i)) & "<br>" & vbNewLine
                strResult = strResult & HtmlText(strDesc(i)) & "<br><br>" & vbNewLine & vbNewLine
            Next
            ' piNum now holds the number of complete items, which is never more than the number
            ' requested. Example: asked for 5 when the page holds 3 pairs, piNum returns 3.
            piNum = iCnt
        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    '******************************************************************************************************************
    '   関数名  ：GetGoogleInf
    '   機能    ：指定されたValからリンク一覧を作成する
    '   引数    ：val       : HTML
    '   　　　　：iNum      : 取得件数     ：規定値：0
    '   返り値  ：文字列
    '******************************************************************************************************************
    Private Function GetGoogleInf(ByVal val As String, ByRef piNum As Integer) As String
        ' Uses the same cursor scan as GetRSSNAVIInf with one start and end tag pair per item.
        ' Each fragment has its HTML tags removed and a trailing ellipsis dropped, and is then
        ' escaped. Items are joined with no separator.
        Dim strResult As String
        strResult = ""

        Dim iCnt As Integer = 0 '記事数カウント用変数

        Try
            Dim Start, Ende As Integer, glPos As Integer = 0
            Dim List() As String
            Dim i As Integer, j As Integer
            Dim k As Integer

            iCnt = 0
            ReDim List(piNum)

            For i = 0 To piNum - 1
                Start = val.IndexOf(GOOGLE_TAG_CLASS_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + GOOGLE_TAG_CLASS_S.Length

                Ende = val.IndexOf(GOOGLE_TAG_CLASS_E, Start)
                If Ende < 0 Then Exit For

                List(i) = val.Substring(Start, Ende - Start)

                glPos = Ende + GOOGLE_TAG_CLASS_E.Length + 1
                iCnt = iCnt + 1
            Next

            k = 0
            For j = 0 To iCnt - 1
                ' Tags are stripped from the raw fragment before escaping, so markup inside a
                ' result never reaches the output as live tags.
                List(j) = ReplaceSeiki(List(j), SEIKI_REPLACE_HTMLTAG, "")
                ' The three dots are cut only when they end the string. Example: "news..." becomes
                ' "news", "a...b" is kept as it is, and a fragment that is exactly "..." becomes
                ' empty.
                k = List(j).LastIndexOf("...")
                If k >= 0 AndAlso k = List(j).Length - 3 Then
                    List(j) = List(j).Substring(0, k)
                End If
                strResult = strResult & HtmlText(List(j))
            Next
            piNum = iCnt

        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    '******************************************************************************************************************
    '   関数名  ：ReplaceSeiki
    '   機能    ：置換処理をする
    '   引数    ：val        : 置換元文字列
    '           ： replace　：置換前文字列
    '           ： replace　：置換後文字列
    '   返り値  ：変換後文字列
    '******************************************************************************************************************
    Private Function ReplaceSeiki(ByVal val As String, ByVal strReplace1 As String, ByVal strReplace2 As String) As String
        ' Empty input returns at once, before the pattern is compiled. Otherwise the first match
        ' is found, every literal copy of it is replaced, and the search repeats on the new string
        ' until the pattern no longer matches.
        If val = "" Then Return ""
        Dim str As String = val

        Try
            ' An invalid pattern throws here, and the empty Catch below then returns the input
            ' unchanged.
            Dim reg As New Regex(strReplace1)
            Dim m As Match = reg.Match(str)
            'Mが最後に見つかった一致を検索する
            While m.Success
                ' String.Replace does the substitution, so dollar references such as $1 in
                ' strReplace2 are inserted as literal text and not expanded.
                str = str.Replace(m.Value, strReplace2)
                m = reg.Match(str)
            End While
        Catch ex As Exception
        End Try

        Return str
    End Function

    '***********************************************
    '   関数名  ：ReplaceSeiki_ReWrite
    '   機能    ：置換処理をする
    '   引数    ：val        : 置換元文字列
    '           ： replace　：置換前文字列
    '           ： replace　：置換後文字列
    '   返り値  ：変換後文字列
    '***********************************************
    Public Function ReplaceSeiki_ReWrite(ByVal val As String, ByVal strReplace1 As String, ByVal strReplace2 As String) As String
        ' Replaces the text of the first regex match, wherever that exact text occurs, with
        ' strReplace2. If the pattern wraps one of three kanji-range groups in parentheses, the
        ' part of the match that fits that group is put into the replacement in place of $1 or
        ' $1$2.
        If val = "" Then Return ""
        Dim str As String = val

        Try
            Dim strPattern As String = strReplace1
            Dim strKeep As String = ""
            ' Only these three exact group spellings are recognised, checked in this order, and
            ' only the first one found is handled. The parentheses are removed from the search
            ' pattern, while strKeep keeps the bracketed form so the captured part can be found
            ' again inside each match.
            If strReplace1.IndexOf("([亜-熙][亜-熙])") >= 0 Then
                strKeep = "([亜-熙][亜-熙])"
                strPattern = strPattern.Replace("([亜-熙][亜-熙])", "[亜-熙][亜-熙]")
            ElseIf strReplace1.IndexOf("([^亜-熙][亜-熙])") >= 0 Then
                strKeep = "([^亜-熙][亜-熙])"
                strPattern = strPattern.Replace("([^亜-熙][亜-熙])", "[^亜-熙][亜-熙]")
            ElseIf strReplace1.IndexOf("([亜-熙])") >= 0 Then
                strKeep = "([亜-熙])"
                strPattern = strPattern.Replace("([亜-熙])", "[亜-熙]")
            End If

            Dim strKeepRe As String = ""
            ' $1$2 is checked second, so it wins when the replacement contains it. Example:
            ' "<b>$1$2</b>" sets strKeepRe to "$1$2", not "$1".
            If strReplace2.IndexOf("$1") >= 0 Then strKeepRe = "$1"
            If strReplace2.IndexOf("$1$2") >= 0 Then strKeepRe = "$1$2"

            Dim reg As New Regex(strPattern)
            Dim m As Match = reg.Match(str)
            ' When strKeep is empty, regKeep is built from an empty pattern, but the check below
            ' only uses it when strKeep is not empty.
            Dim regKeep As New Regex(strKeep)

            Dim StrReplaceWord As String = ""

            'Mが最後に見つかった一致を検索する
            While m.Success
                StrReplaceWord = strReplace2

                If strKeep <> "" Then
                    ' The keep pattern runs inside the matched text, so its first fitting run
                    ' replaces strKeepRe. Example: pattern "([亜-熙])だ" becomes the search "[亜-熙]だ".
                    ' The match "字だ" keeps "字", and the replacement "<b>$1</b>" turns into
                    ' "<b>字</b>".
                    Dim mk As Match = regKeep.Match(m.Value)
                    If mk.Success = True Then
                        StrReplaceWord = strReplace2.Replace(strKeepRe, mk.Value)
                    End If
                End If

                ' String.Replace swaps every literal copy of the matched text in the whole string,
                ' not only the copy at the match position.
                str = str.Replace(m.Value, StrReplaceWord)
                m = reg.Match(str)
                ' Exit While leaves after one pass, so only the first match's text is replaced,
                ' and the new match found just above is not used.
                Exit While
            End While
        Catch ex As Exception
        End Try

        ' An empty or Nothing pattern makes an exception here that is swallowed: an empty regex
        ' matches empty text and String.Replace rejects an empty search value. Unset rules
        ' therefore return the text unchanged.
        Return str
    End Function

    '******************************************************************************************************************
    '   関数名  ：GetYahooInf
    '   機能    ：指定されたValからリンク一覧を作成する
    '   引数    ：val       : HTML
    '   　　　　：iNum      : 取得件数     ：規定値：0
    '   返り値  ：文字列
    '******************************************************************************************************************
    Private Function GetYahooInf(ByVal val As String, ByRef piNum As Integer) As String
        ' Uses the same scan, tag stripping, ellipsis trimming and escaping as GetGoogleInf,
        ' cutting items out between the YAHOO div tag constants.
        Dim strResult As String
        strResult = ""
        Dim iCnt As Integer '記事数カウント用変数

        Try
            Dim Start, Ende As Integer, glPos As Integer = 0
            Dim List() As String
            Dim i As Integer, j As Integer
            Dim k As Integer

            iCnt = 0
            ReDim List(piNum)

            For i = 0 To piNum - 1
                Start = val.IndexOf(YAHOO_TAG_DIV_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + YAHOO_TAG_DIV_S.Length

                Ende = val.IndexOf(YAHOO_TAG_DIV_E, Start)
                If Ende < 0 Then Exit For

                List(i) = val.Substring(Start, Ende - Start)

                glPos = Ende + YAHOO_TAG_DIV_E.Length + 1
                iCnt = iCnt + 1
            Next
            k = 0
            For j = 0 To iCnt - 1
                List(j) = ReplaceSeiki(List(j), SEIKI_REPLACE_HTMLTAG, "")
                k = List(j).LastIndexOf("...")
                If k >= 0 AndAlso k = List(j).Length - 3 Then
                    List(j) = List(j).Substring(0, k)
                End If
                strResult = strResult & HtmlText(List(j))
            Next
            piNum = iCnt
        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    '***********************************************
    '   関数名  ：HtmlText / HtmlAttr
    '   機能    ：取得した値をHTML本文・属性値用に変換する
    '***********************************************
    Private Function HtmlText(ByVal val As String) As String
        ' Decoding first keeps text that is already escaped from being escaped twice: "a &amp; b"
        ' and "a & b" both give "a &amp; b".
        Return HttpUtility.HtmlEncode(HttpUtility.HtmlDecode(val))
    End Function

    ''' <summary>
    ''' Uses the same decode-then-encode step as HtmlText, but HtmlAttributeEncode prepares the
    ''' value for a double-quoted attribute, so quotes and ampersands cannot end the attribute
    ''' early.
    ''' </summary>
    Private Function HtmlAttr(ByVal val As String) As String
        Return HttpUtility.HtmlAttributeEncode(HttpUtility.HtmlDecode(val))
    End Function

    ''' <summary>
    ''' Reads URL and image pairs with the forward cursor scan. An item counts only when its URL and
    ''' the image section after it are both found, and the output is then shaped by g_iButtonCheck.
    ''' </summary>
    Private Function GetYoutubeInf(ByVal val As String, ByRef piNum As Integer) As String
        Dim strResult As String
        strResult = ""

        Dim iCnt As Integer '記事数カウント用変数

        Try
            Dim Start, Ende As Integer, glPos As Integer = 0
            Dim ListUrl() As String
            Dim ListImg() As String

            iCnt = 0
            ReDim ListUrl(piNum)
            ReDim ListImg(piNum)

            Dim i As Integer

            For i = 0 To piNum - 1
                Start = val.IndexOf(YOUTUBE_TAG_URL_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + YOUTUBE_TAG_URL_S.Length

                Ende = val.IndexOf(YOUTUBE_TAG_URL_E, Start)
                If Ende < 0 Then Exit For

                ListUrl(i) = val.Substring(Start, Ende - Start)

                glPos = Ende + YOUTUBE_TAG_URL_E.Length + 1

                Start = val.IndexOf(YOUTUBE_TAG_IMG_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + YOUTUBE_TAG_IMG_S.Length

                Ende = val.IndexOf(YOUTUBE_TAG_IMG_E, Start)
                If Ende < 0 Then Exit For

                ListImg(i) = val.Substring(Start, Ende - Start)
                iCnt = iCnt + 1

                glPos = Ende + YOUTUBE_TAG_IMG_E.Length + 1
            Next

            For i = 0 To iCnt - 1
                Dim strMovieUrl As String = ""
                ' g_iLnk1 builds an embedded player wrapped in a link, and g_iLnk2 gives the plain URL.
                ' Any other value adds nothing, yet piNum still reports the count found.
                If g_iButtonCheck = g_iLnk1 Then
                    ' The whole player block is wrapped in an anchor to the video URL. The object
                    ' and embed elements both use a fixed 425 by 355 size.
                    strResult = strResult & "<a href=""" & HtmlAttr(ListUrl(i)) & """>"

                    strResult = strResult & "<object width=""425"" height=""355"">"

                    ' The URL is decoded before /?v= becomes /v/ and &rel= is appended, then
                    ' encoded once for the attribute. That way an incoming &amp; does not turn
                    ' into &amp;amp;.
                    strMovieUrl = HttpUtility.HtmlAttributeEncode(HttpUtility.HtmlDecode(ListUrl(i)).Replace("/?v=", "/v/") & "&rel=")
                    strResult = strResult & "<param name=""movie"" value=""" & strMovieUrl & """>"
                    strResult = strResult & "</param><param name=""wmode"" value=""transparent""></param>"

                    strResult = strResult & "<embed src=""" & strMovieUrl & """ type=""application/x-shockwave-flash"" wmode=""transparent"" width=""425"" height=""355"">"
                    strResult = strResult & "</embed></object></a>"

                ElseIf g_iButtonCheck = g_iLnk2 Then
                    strResult = strResult & HtmlText(ListUrl(i))
                End If
            Next
            piNum = iCnt
        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Performs a three-field scan for each item: title, affiliate URL and image, each searched for
    ''' after the previous field's end tag. An item counts only when all three are found.
    ''' </summary>
    Private Function GetRakutenInf(ByVal val As String, ByRef piNum As Integer) As String
        Dim strResult As String
        strResult = ""

        Dim iCnt As Integer '記事数カウント用変数

        Try
            Dim Start, Ende As Integer, glPos As Integer = 0
            Dim Listtitle() As String
            Dim ListUrl() As String
            Dim ListImg() As String

            iCnt = 0
            ReDim Listtitle(piNum)
            ReDim ListUrl(piNum)
            ReDim ListImg(piNum)

            Dim i As Integer

            For i = 0 To piNum - 1
                Start = val.IndexOf(RAKUTEN_TAG_TITLE_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + RAKUTEN_TAG_TITLE_S.Length

                Ende = val.IndexOf(RAKUTEN_TAG_TITLE_E, Start)
                If Ende < 0 Then Exit For

                Listtitle(i) = val.Substring(Start, Ende - Start)

                glPos = Ende + RAKUTEN_TAG_TITLE_E.Length + 1

                Start = val.IndexOf(RAKUTEN_TAG_AFFILIATEURL_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + RAKUTEN_TAG_AFFILIATEURL_S.Length

                Ende = val.IndexOf(RAKUTEN_TAG_AFFILIATEURL_E, Start)
                If Ende < 0 Then Exit For

                ListUrl(i) = val.Substring(Start, Ende - Start)

                glPos = Ende + RAKUTEN_TAG_AFFILIATEURL_E.Length + 1

                Start = val.IndexOf(RAKUTEN_TAG_IMG_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + RAKUTEN_TAG_IMG_S.Length

                Ende = val.IndexOf(RAKUTEN_TAG_IMG_E, Start)
                If Ende < 0 Then Exit For

                ListImg(i) = val.Substring(Start, Ende - Start)
                iCnt = iCnt + 1

                glPos = Ende + RAKUTEN_TAG_IMG_E.Length + 1
            Next

            For i = 0 To iCnt - 1
                If g_iButtonCheck = g_iLnk1 Then
                    ' g_iLnk1 puts the escaped title, a br tag and the image inside one anchor
                    ' that points to the affiliate URL. g_iLnk2 emits only the escaped URL, with
                    ' no separator between items.
                    strResult = strResult & "<a href=""" & HtmlAttr(ListUrl(i)) & """>" & HtmlText(Listtitle(i)) & "<br>"
                    strResult = strResult & "<img src=""" & HtmlAttr(ListImg(i)) & """></a>"
                ElseIf g_iButtonCheck = g_iLnk2 Then
                    strResult = strResult & HtmlText(ListUrl(i))
                End If
            Next
            piNum = iCnt



        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Builds output the same way as GetRakutenInf, but the fields are located differently, as
    ''' noted below.
    ''' </summary>
    Private Function GetAmazonInf(ByVal val As String, ByRef piNum As Integer) As String
        Dim strResult As String
        strResult = ""

        Dim iCnt As Integer '記事数カウント用変数

        Try
            Dim Start, Ende As Integer, glPos As Integer = 0
            Dim Listtitle() As String
            Dim ListUrl() As String
            Dim ListImg() As String

            iCnt = 0
            ReDim Listtitle(piNum)
            ReDim ListUrl(piNum)
            ReDim ListImg(piNum)

            Dim i As Integer

            For i = 0 To piNum - 1
                Start = val.IndexOf(AMAZON_TAG_TITLE_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + AMAZON_TAG_TITLE_S.Length

                Ende = val.IndexOf(AMAZON_TAG_TITLE_E, Start)
                If Ende < 0 Then Exit For

                Listtitle(i) = val.Substring(Start, Ende - Start)

                ' The URL search starts from glPos, the same point the title search used, so it
                ' can find a URL that lies before or inside the title. glPos moves forward only
                ' after the URL has been read.
                Start = val.IndexOf(AMAZON_TAG_AFFILIATEURL_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + AMAZON_TAG_AFFILIATEURL_S.Length

                Ende = val.IndexOf(AMAZON_TAG_AFFILIATEURL_E, Start)
                If Ende < 0 Then Exit For

                ListUrl(i) = val.Substring(Start, Ende - Start)

                glPos = Ende + AMAZON_TAG_AFFILIATEURL_E.Length + 1

                Start = val.IndexOf(AMAZON_TAG_IMG_S, glPos)
                If Start < 0 Then Exit For
                Start = Start + AMAZON_TAG_IMG_S.Length

                Ende = val.IndexOf(AMAZON_TAG_IMG_E, Start)
                If Ende < 0 Then Exit For

                ListImg(i) = val.Substring(Start, Ende - Start)
                iCnt = iCnt + 1

                glPos = Ende + AMAZON_TAG_IMG_E.Length + 1
            Next

            For i = 0 To iCnt - 1
                If g_iButtonCheck = g_iLnk1 Then
                    strResult = strResult & "<a href=""" & HtmlAttr(ListUrl(i)) & """>" & HtmlText(Listtitle(i)) & "<br>"
                    strResult = strResult & "<img src=""" & HtmlAttr(ListImg(i)) & """></a>"
                ElseIf g_iButtonCheck = g_iLnk2 Then
                    strResult = strResult & HtmlText(ListUrl(i))
                End If

            Next
            ' piNum returns the number of items whose title, URL and image were all found.
            piNum = iCnt
        Catch ex As Exception
            Dim mth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                Now.ToString & " " & mth.DeclaringType.FullName.ToString.PadRight(10) & "-" & mth.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
        Return strResult
    End Function

    '***********************************************
    '   関数名  ：GetReplaceList()
    '   機能    ：置換処理一覧_コンボボックス用配列を返します。
    '   引数    ：index1    ：置換リスト番号
    '   　　　　：index2    ：置換前後区分
    '   返り値  ：コンボボックス用配列
    '***********************************************
    Public Function GetReplaceList(ByVal index1 As Integer, ByVal index2 As Integer) As ArrayList
        ' Index 0 always holds COMBO_TOP_NOTSELECT, so the file's lines start at index 1.
        ' SetReplaceInf relies on this and treats an index of 0 or less as no selection.
        Dim aryList As New ArrayList()
        aryList.Add(COMBO_TOP_NOTSELECT)
        Try
            Dim strFilePath As String = ""
            Dim foldername As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            ' The replace folder is joined onto the executable's folder, so ReplaceFolderPath is
            ' expected to be relative.
            Dim filenames As String() = System.IO.Directory.GetFiles(foldername & "\" & g_clsIniInf.ReplaceFolderPath)
            Dim fname As String
            Dim strNo1, strNo2 As String

            For Each filename As String In filenames
                strFilePath = filename
                fname = System.IO.Path.GetFileName(strFilePath)
                ' A file qualifies when its first character is the digit index1 and the fifth
                ' character from the end is the digit index2. Example: "1_list2.txt" gives "1" and
                ' "2" and matches (1, 2). A name shorter than five characters makes Substring
                ' throw, and the empty Catch then returns the list as it stands.
                strNo1 = Left(fname, 1)
                strNo2 = fname.Substring(fname.Length - 5, 1)

                If IsNumeric(strNo1) AndAlso IsNumeric(strNo2) _
                AndAlso CInt(strNo1) = index1 AndAlso CInt(strNo2) = index2 Then
                    g_clsFileMan.ReadFIle(foldername & "\" & g_clsIniInf.ReplaceFolderPath & "\" & fname, aryList)
                    ' Only the first matching file in GetFiles order is read. GetFiles does not
                    ' guarantee any order, so two files with the same two digits give an
                    ' unpredictable choice.
                    Exit For
                End If
            Next

        Catch ex As Exception
        Finally
        End Try
        Return aryList
    End Function

    '***********************************************
    '   関数名  ：SetReplaceInf()
    '   機能    ：置換処理を行う
    '   引数    ：なし
    '***********************************************
    Public Sub SetReplaceInf()
        ' Fills g_ReplaceInf from the ini selections. For slots 1 to 4, the before entry comes
        ' from file (n, 1) and the after entry from file (n, 2). Example: a list with the header
        ' and 3 lines has Count 4, so index 3 picks the third line, index 0 clears the field and
        ' index 5 leaves the earlier value untouched.
        Dim aryList As ArrayList
        Dim intIndex As Integer

        aryList = GetReplaceList(1, 1)
        intIndex = g_clsIniInf.ReplaceListBefore(1)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist1_B = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist1_B = aryList(intIndex)
        End If

        aryList = GetReplaceList(1, 2)
        intIndex = g_clsIniInf.ReplaceListAfter(1)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist1_A = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist1_A = aryList(intIndex)
        End If

        aryList = GetReplaceList(2, 1)
        intIndex = g_clsIniInf.ReplaceListBefore(2)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist2_B = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist2_B = aryList(intIndex)
        End If

        aryList = GetReplaceList(2, 2)
        intIndex = g_clsIniInf.ReplaceListAfter(2)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist2_A = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist2_A = aryList(intIndex)
        End If

        aryList = GetReplaceList(3, 1)
        intIndex = g_clsIniInf.ReplaceListBefore(3)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist3_B = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist3_B = aryList(intIndex)
        End If

        aryList = GetReplaceList(3, 2)
        intIndex = g_clsIniInf.ReplaceListAfter(3)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist3_A = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist3_A = aryList(intIndex)
        End If

        aryList = GetReplaceList(4, 1)
        intIndex = g_clsIniInf.ReplaceListBefore(4)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist4_B = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist4_B = aryList(intIndex)
        End If

        aryList = GetReplaceList(4, 2)
        intIndex = g_clsIniInf.ReplaceListAfter(4)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist4_A = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist4_A = aryList(intIndex)
        End If

        aryList = GetReplaceList(5, 0)
        ' Slot 5 takes its index from ReplaceListBefore(5) and reads the file whose second digit
        ' is 0.
        intIndex = g_clsIniInf.ReplaceListBefore(5)
        If intIndex <= 0 Then
            g_ReplaceInf.replacelist5 = ""
        ElseIf aryList.Count - 1 >= intIndex And intIndex >= 1 Then
            g_ReplaceInf.replacelist5 = aryList(intIndex)
        End If

        ' The free-text pairs and anchor texts are copied straight from the ini reader with no
        ' index or range check.
        g_ReplaceInf.replacetext1_B = g_clsIniInf.ReplaceTextBefore(1)
        g_ReplaceInf.replacetext1_A = g_clsIniInf.ReplaceTextAfter(1)

        g_ReplaceInf.replacetext2_B = g_clsIniInf.ReplaceTextBefore(2)
        g_ReplaceInf.replacetext2_A = g_clsIniInf.ReplaceTextAfter(2)

        g_ReplaceInf.replacetext3_B = g_clsIniInf.ReplaceTextBefore(3)
        g_ReplaceInf.replacetext3_A = g_clsIniInf.ReplaceTextAfter(3)

        g_ReplaceInf.unkerurltextB = g_clsIniInf.ReplaceUnkerTextBefore
        g_ReplaceInf.unkerurltextA = g_clsIniInf.ReplaceUnkerTextAfter
        g_ReplaceInf.unkerurltext = g_clsIniInf.ReplaceUnkerUrlText
    End Sub

    '***********************************************
    '   関数名  ：g_ProcKijiReWrite()
    '   機能    ：プレビュー実行処理を行う
    '   引数    ：txt       ：オブジェクト
    '***********************************************
    Public Function g_ProcKijiReWrite_TXT(ByVal txt As RichTextBox) As String

        ' The text from before the rewrite is returned, and the RichTextBox receives the rewritten
        ' text, so the caller holds both versions.
        Dim KijiBuff As String = txt.Text
        Dim strBuff As String = ""

        txt.BackColor = Color.White
        txt.ForeColor = Color.Black

        ' SetReplaceInf runs on every call, so changed ini selections take effect on the next
        ' rewrite.
        SetReplaceInf()

        ' The order is fixed: list pairs 1 to 4, then free-text pairs 1 to 3, then the anchor
        ' rule. Each step works on the previous step's output, so an earlier rule can create or
        ' remove text that a later rule matches.
        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.replacelist1_B, g_ReplaceInf.replacelist1_A)
        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.replacelist2_B, g_ReplaceInf.replacelist2_A)
        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.replacelist3_B, g_ReplaceInf.replacelist3_A)
        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.replacelist4_B, g_ReplaceInf.replacelist4_A)

        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.replacetext1_B, g_ReplaceInf.replacetext1_A)
        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.replacetext2_B, g_ReplaceInf.replacetext2_A)
        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.replacetext3_B, g_ReplaceInf.replacetext3_A)

        strBuff = ""
        ' With no slot 5 entry, the replacement is just the after-text. Otherwise the after-text
        ' is wrapped in an anchor whose href is the slot 5 entry, inserted without escaping.
        If g_ReplaceInf.replacelist5 = "" Then
            strBuff = g_ReplaceInf.unkerurltextA
        Else
            strBuff = "<A HREF=""" & g_ReplaceInf.replacelist5 & """>" & g_ReplaceInf.unkerurltextA & "</A>"
        End If
        txt.Text = ReplaceSeiki_ReWrite(txt.Text, g_ReplaceInf.unkerurltextB, strBuff)
        Return KijiBuff
    End Function

    '***********************************************
    '   関数名  ：g_ProcKijiReWrite()
    '   機能    ：プレビュー実行処理を行う
    '   引数    ：val       ：変換元文字列
    '***********************************************
    Public Function g_ProcKijiReWrite_VAL(ByVal val As String) As String

        ' Applies the same rule order as g_ProcKijiReWrite_TXT, but to a plain string, and returns
        ' the rewritten text instead of the original.
        Dim strConv As String = val
        Dim strBuff As String = ""

        SetReplaceInf()

        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.replacelist1_B, g_ReplaceInf.replacelist1_A)
        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.replacelist2_B, g_ReplaceInf.replacelist2_A)
        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.replacelist3_B, g_ReplaceInf.replacelist3_A)
        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.replacelist4_B, g_ReplaceInf.replacelist4_A)

        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.replacetext1_B, g_ReplaceInf.replacetext1_A)
        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.replacetext2_B, g_ReplaceInf.replacetext2_A)
        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.replacetext3_B, g_ReplaceInf.replacetext3_A)

        strBuff = ""
        If g_ReplaceInf.replacelist5 = "" Then
            strBuff = g_ReplaceInf.unkerurltextA
        Else
            strBuff = "<A HREF=""" & g_ReplaceInf.replacelist5 & """>" & g_ReplaceInf.unkerurltextA & "</A>"
        End If
        ' The anchor rule runs last, so its pattern sees the text after all seven earlier
        ' replacements.
        strConv = ReplaceSeiki_ReWrite(strConv, g_ReplaceInf.unkerurltextB, strBuff)

        Return strConv
    End Function

End Module
