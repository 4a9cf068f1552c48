''' <summary>
''' Posts one blog entry to a remote blog service, using settings and article fields held in shared
''' variables that the Set methods and properties at the end of the class fill in before KijiToukou
''' runs. KijiToukou selects the blog entry, checks its service against the API table, takes that
''' service's "w" API record, escapes title and text, builds the request body with CreatePostData
''' and sends it through ProcPost. For the "atom" method, ProcPost first calls LoginService, which
''' signs a GET with an X-WSSE header and stores the posting link it finds as the blog's endpoint.
''' Failures set LastErrorMsg on the shared error manager, exceptions are also written to the error
''' log file, and KijiToukou sets EndFlg to True when it finishes.
''' </summary>
Public Class clsKijiToukou

#Region "   記事投稿"

#Region "   EndFlg プロパティ"
    ''' <summary>
    ''' Completion flag shared by all callers; inside this class it is only ever set to True, in
    ''' KijiToukou's Finally block, so nothing here clears it between runs.
    ''' </summary>
    Public Shared Property EndFlg() As Boolean
        Get
            Return g_EndFlg
        End Get
        Set(ByVal Value As Boolean)
            g_EndFlg = Value
        End Set
    End Property
#End Region

#Region "投稿処理"


    ''' <summary>
    ''' The getters below declare no return type, so they return Object; KijiToukou converts their
    ''' values implicitly when it uses them, with CDate for the date and String for the title and
    ''' text.
    ''' </summary>
    Private Shared Function GetBlogFileToukouIndex()
        Return g_BlogFileToukouIndex_Toukou
    End Function

    Private Shared Function GetBLogInfToukouIndex()
        Return g_BLogInfToukouIndex_Toukou
    End Function

    Private Shared Function GetlblKijiTitle()
        Return g_lblKijiTitle_Toukou
    End Function


    Private Shared Function GettxtKijiToukou()
        Return g_txtKiji_Toukou
    End Function

    Private Shared Function GetdtKijiDate()
        Return g_dtKijiDate_Toukou
    End Function

    ''' <summary>
    ''' Returns True only when the service check, the API lookup and the post all succeed. A failed
    ''' check sets LastErrorMsg and returns False, and an exception is logged, stored in
    ''' LastErrorMsg and rethrown. Every input is read from the shared fields, so the collections,
    ''' file and error managers, log path, both indexes, title, text and date must be set first.
    ''' </summary>
    Public Shared Function KijiToukou() As Boolean
        KijiToukou = False
        Try
            Dim clsBlogInf As clsBlogInf
            Dim useApiInf As clsBlogAPI.APIINF
            Dim postData As String
            Dim strService As String
            Dim strTitle As String
            Dim strKiji As String
            Dim strDate As String

            '-------------------------------------------
            '入力項目の取得
            '-------------------------------------------
            clsBlogInf = g_colBlogInf_Toukou.Item(GetBlogFileToukouIndex)
            ' The file index picks a clsBlogInf object from the collection; the separate info
            ' index then picks the entry inside that object and is passed to every later lookup.
            strService = clsBlogInf.GetBlogItem(GetBLogInfToukouIndex(), clsBlogInf.ENUM_BLOGINF.Service)

            'サービスチェック
            If CheckService(strService) = False Then
                ' Only the message is set for this case; nothing is written to the log file and no
                ' exception is raised.
                g_clsErrorMan_Toukou.LastErrorMsg = "不正なサービス元です。" & vbCrLf & _
                                                "サービス元を確認後再度登録処理を行ってください。"
                Exit Function
            End If

            'Api情報の取得
            useApiInf = New clsBlogAPI.APIINF

            ' "w" selects the write record for this service. When several records match both
            ' service and type, the first one in collection order is used.
            If GetAPiInf(strService, "w", useApiInf) = False Then
                g_clsErrorMan_Toukou.LastErrorMsg = "記事投稿処理に関する定義情報が不正です。"
                Exit Function
            End If

            'タグ変換（要ブログタイトル・要記事）
            strTitle = ConvertEntityTag(GetlblKijiTitle)
            ' Title and text are entity-escaped here, before they reach CreatePostData. That
            ' method escapes the blog ID, login and password itself but inserts these two values
            ' as received.
            strKiji = ConvertEntityTag(GettxtKijiToukou)
            ' The value is already wrapped in an XML-RPC dateTime.iso8601 element, so templates
            ' place it into a member value unchanged. The format writes year, month and day
            ' without separators, then a literal T, then the time. Not every template uses it.
            strDate = "<dateTime.iso8601>" & CDate(GetdtKijiDate()).ToString("yyyyMMddTHH:mm:ss") & "</dateTime.iso8601>"

            '投稿データ作成
            postData = CreatePostData(clsBlogInf, GetBLogInfToukouIndex(), strTitle, strKiji, strDate, useApiInf)

            '投稿処理
            If ProcPost(clsBlogInf, useApiInf, postData, GetBLogInfToukouIndex()) = False Then
                ' Every False path in ProcPost has already set LastErrorMsg and written a log
                ' line.
                Exit Function
            End If

            KijiToukou = True

        Catch ex As Exception
            'ログ出力
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            ' Log line layout: timestamp, a space, the declaring type name padded to at least 10
            ' characters, "-", the method name padded to at least 20, ": ", then the message.
            ' Every log write in this class uses this layout.
            g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                        Now.ToString() & " " _
                                        & method.DeclaringType.FullName.ToString.PadRight(10) _
                                        & "-" & method.Name.ToString.PadRight(20) & ": " _
                                        & ex.Message.ToString())
            g_clsErrorMan_Toukou.LastErrorMsg = ex.Message.ToString
            ' Called methods log their own exceptions before rethrowing, and this handler logs
            ' again, so one failure can leave several lines in the log.
            Throw ex
        Finally
            ' Runs on success, on failure and on an exception alike, so a caller waiting on EndFlg
            ' is released in every case.
            EndFlg = True
        End Try

    End Function

    ''' <summary>
    ''' サービス利用可否チェック
    ''' </summary>
    ''' <param name="strService"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CheckService(ByVal strService As String) As Boolean
        ' Returns True as soon as any API record carries exactly this service name. An empty
        ' collection skips the loop and returns False.
        Try
            Dim cnt As Integer

            'サービスの取得
            Dim tmpApiInf As clsBlogAPI.APIINF
            ' Collection indices start at 1, so the loop runs from 1 to Count inclusive.
            For cnt = 1 To g_colApiInf_Toukou.Count
                tmpApiInf = g_colApiInf_Toukou.Item(cnt)
                If tmpApiInf.e1_Service = strService Then
                    Return True
                End If
            Next

        Catch ex As Exception
            'ログ出力
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                        Now.ToString() & " " _
                                        & method.DeclaringType.FullName.ToString.PadRight(10) _
                                        & "-" & method.Name.ToString.PadRight(20) & ": " _
                                        & ex.Message.ToString())
            Throw ex
        End Try

        ' Reached only when the loop finished without a match.
        CheckService = False

    End Function

    ''' <summary>
    ''' Api情報の取得
    ''' </summary>
    ''' <param name="strService"></param>
    ''' <param name="strType"></param>
    ''' <param name="useApiInf"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetAPiInf(ByVal strService As String, _
                                        ByVal strType As String, _
                                        ByRef useApiInf As clsBlogAPI.APIINF) As Boolean
        ' useApiInf is changed only when a match is found; otherwise the function returns False,
        ' and KijiToukou stops with an error message.
        GetAPiInf = False

        Try
            Dim cnt As Integer
            'サービスの取得

            Dim useApi As clsBlogAPI.APIINF
            For cnt = 1 To g_colApiInf_Toukou.Count
                useApi = g_colApiInf_Toukou.Item(cnt)
                If useApi.e1_Service = strService Then
                    ' Service and type must both match; a record for the right service but another
                    ' type is skipped.
                    If useApi.e2_Type = strType Then
                        useApiInf = useApi
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            'ログ出力
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                        Now.ToString() & " " _
                                        & method.DeclaringType.FullName.ToString.PadRight(10) _
                                        & "-" & method.Name.ToString.PadRight(20) & ": " _
                                        & ex.Message.ToString())
            Throw ex
        End Try

        GetAPiInf = False

    End Function

    ''' <summary>
    ''' エンティティタグへの変換
    ''' </summary>
    ''' <param name="strKiji"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ConvertEntityTag(ByVal strKiji As String) As String
        ' Each of the five XML special characters becomes an entity; for example it's "ok" becomes
        ' it&apos;s &quot;ok&quot;. A Nothing input makes the first Replace throw, which is logged
        ' and rethrown.
        ConvertEntityTag = strKiji
        ' "&" must be replaced first. If it were done last, the "&" inside "&lt;" would turn into
        ' "&amp;lt;". For example, "a<b & c" becomes "a&lt;b &amp; c".
        Try
            ' <,>,',",& を置換

            '(&) → &amp;
            ConvertEntityTag = ConvertEntityTag.Replace("&", "&amp;")
            '(<) → &lt;
            ConvertEntityTag = ConvertEntityTag.Replace("<", "&lt;")
            '(>) → &gt;
            ConvertEntityTag = ConvertEntityTag.Replace(">", "&gt;")
            '(') → &apos;
            ConvertEntityTag = ConvertEntityTag.Replace("'", "&apos;")
            '(") → &quot;
            ConvertEntityTag = ConvertEntityTag.Replace("""", "&quot;")

        Catch ex As Exception
            'ログ出力
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                        Now.ToString() & " " _
                                        & method.DeclaringType.FullName.ToString.PadRight(10) _
                                        & "-" & method.Name.ToString.PadRight(20) & ": " _
                                        & ex.Message.ToString())
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 投稿データの作成
    ''' </summary>
    ''' <param name="BlogIndex"></param>
    ''' <param name="strTitle"></param>
    ''' <param name="strKiji"></param>
    ''' <param name="strDate"></param>
    ''' <param name="useApiInf"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CreatePostData(ByRef pclsBlogInf As clsBlogInf, _
                                            ByVal BlogIndex As Integer, _
                                            ByVal strTitle As String, _
                                            ByVal strKiji As String, _
                                            ByVal strDate As String, _
                                            ByRef useApiInf As clsBlogAPI.APIINF) As String

        ' Returns an empty string when the blog entry's service matches none of the Select Case
        ' branches.
        CreatePostData = ""
        Try
            Dim tmpService As String

            'タイプチェック
            tmpService = pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.Service)
            ' The service name read from the blog entry chooses the body layout. The API record
            ' supplies only the encoding, the method name and the value for the final boolean
            ' parameter.
            Select Case tmpService
                Case "FC2", "DTI"
                    ' Names and values alternate in the array, so index 2k is a member name and
                    ' 2k+1 its value. The five pairs fill placeholders {5} to {14}, and this
                    ' branch sends no date.
                    Dim postDataDefFC2DTI As String() = {"title", strTitle, _
                                        "description", strKiji, _
                                        "mt_allow_comments", "", _
                                        "mt_allow_pings", "0", _
                                        "mt_convert_breaks", "0"}

                    ' Placeholder layout: {0} is the encoding in the XML declaration and {1} the
                    ' method name. {2} to {4} are the blog ID, login ID and password as plain
                    ' parameters, then come the struct members, and {15} is the final boolean.
                    CreatePostData = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<struct>" & _
                    "<member>" & _
                    "<name>{5}</name>" & _
                    "<value>{6}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{7}</name>" & _
                    "<value>{8}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{9}</name>" & _
                    "<value>{10}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{11}</name>" & _
                    "<value>{12}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{13}</name>" & _
                    "<value>{14}</value>" & _
                    "</member>" & _
                    "</struct>" & _
                    "</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<boolean>{15}</boolean>" & _
                    "</value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"

                    ' Argument order must match the placeholder numbers exactly. Values taken from
                    ' the blog entry are escaped here, and e6_NumberOfPosts goes into the boolean
                    ' element as it stands.
                    CreatePostData = String.Format(CreatePostData, _
                        useApiInf.e7_EncodingType, _
                        useApiInf.e4_MethodName, _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.blogID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginPass)), _
                        postDataDefFC2DTI(0), _
                        postDataDefFC2DTI(1), _
                        postDataDefFC2DTI(2), _
                        postDataDefFC2DTI(3), _
                        postDataDefFC2DTI(4), _
                        postDataDefFC2DTI(5), _
                        postDataDefFC2DTI(6), _
                        postDataDefFC2DTI(7), _
                        postDataDefFC2DTI(8), _
                        postDataDefFC2DTI(9), _
                        useApiInf.e6_NumberOfPosts _
                        )
                Case "seesaa"
                    ' Three pairs fill {5} to {10}, so the boolean moves to {11}. The dateCreated
                    ' member receives the dateTime element built in KijiToukou.
                    Dim postDataDefSeeSaa As String() = {"title", strTitle, _
                                        "description", strKiji, _
                                        "dateCreated", strDate}

                    CreatePostData = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<struct>" & _
                    "<member>" & _
                    "<name>{5}</name>" & _
                    "<value>{6}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{7}</name>" & _
                    "<value>{8}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{9}</name>" & _
                    "<value>{10}</value>" & _
                    "</member>" & _
                    "</struct>" & _
                    "</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<boolean>{11}</boolean>" & _
                    "</value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"

                    ' Same argument order as the first branch, with three struct members instead
                    ' of five.
                    CreatePostData = String.Format(CreatePostData, _
                        useApiInf.e7_EncodingType, _
                        useApiInf.e4_MethodName, _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.blogID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginPass)), _
                        postDataDefSeeSaa(0), _
                        postDataDefSeeSaa(1), _
                        postDataDefSeeSaa(2), _
                        postDataDefSeeSaa(3), _
                        postDataDefSeeSaa(4), _
                        postDataDefSeeSaa(5), _
                        useApiInf.e6_NumberOfPosts _
                        )
                ' The Atom entry is assembled by plain concatenation with a fixed UTF-8
                ' declaration. The body carries only the escaped title and content; the date, blog
                ' ID and credentials are not part of it.
                Case "livedoor"
                    'アトムパブリッシング
                    CreatePostData = "<?xml version=""1.0"" encoding=""UTF-8"" ?>" & _
                                    "<entry xmlns=""http://purl.org/atom/ns#"" xmlns:dc=""http://purl.org/dc/elements/1.1/"">" & _
                                    "<title type=""text/html"" mode=""escaped"">" & strTitle & _
                                    "</title>" & _
                                    "<content type=""application/xhtml+xml"" mode=""escaped"">" & strKiji & _
                                    "</content>" & _
                                    "</entry>"
                Case "WordPress"
                    ' Same three-member layout and placeholder numbering as the previous branch.
                    Dim postDataDefWordPress As String() = {"title", strTitle, _
                                        "description", strKiji, _
                                        "dateCreated", strDate}

                    CreatePostData = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<struct>" & _
                    "<member>" & _
                    "<name>{5}</name>" & _
                    "<value>{6}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{7}</name>" & _
                    "<value>{8}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{9}</name>" & _
                    "<value>{10}</value>" & _
                    "</member>" & _
                    "</struct>" & _
                    "</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<boolean>{11}</boolean>" & _
                    "</value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"

                    ' Arguments follow the same order as the previous branch, so the boolean again
                    ' lands in {11}.
                    CreatePostData = String.Format(CreatePostData, _
                        useApiInf.e7_EncodingType, _
                        useApiInf.e4_MethodName, _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.blogID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginPass)), _
                        postDataDefWordPress(0), _
                        postDataDefWordPress(1), _
                        postDataDefWordPress(2), _
                        postDataDefWordPress(3), _
                        postDataDefWordPress(4), _
                        postDataDefWordPress(5), _
                        useApiInf.e6_NumberOfPosts _
                        )
                Case "MovableType"
                    ' Same three-member layout as the two previous branches.
                    Dim postDataDefMovableType As String() = {"title", strTitle, _
                                        "description", strKiji, _
                                        "dateCreated", strDate}

                    CreatePostData = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<struct>" & _
                    "<member>" & _
                    "<name>{5}</name>" & _
                    "<value>{6}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{7}</name>" & _
                    "<value>{8}</value>" & _
                    "</member>" & _
                    "<member>" & _
                    "<name>{9}</name>" & _
                    "<value>{10}</value>" & _
                    "</member>" & _
                    "</struct>" & _
                    "</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>" & _
                    "<boolean>{11}</boolean>" & _
                    "</value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"

                    ' Filled exactly like the two previous branches.
                    CreatePostData = String.Format(CreatePostData, _
                        useApiInf.e7_EncodingType, _
                        useApiInf.e4_MethodName, _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.blogID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginID)), _
                        ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginPass)), _
                        postDataDefMovableType(0), _
                        postDataDefMovableType(1), _
                        postDataDefMovableType(2), _
                        postDataDefMovableType(3), _
                        postDataDefMovableType(4), _
                        postDataDefMovableType(5), _
                        useApiInf.e6_NumberOfPosts _
                        )

            End Select


        Catch ex As Exception
            'ログ出力
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            ' A failing GetBlogItem or String.Format call ends up here and is logged before being
            ' rethrown.
            g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                        Now.ToString() & " " _
                                        & method.DeclaringType.FullName.ToString.PadRight(10) _
                                        & "-" & method.Name.ToString.PadRight(20) & ": " _
                                        & ex.Message.ToString())
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' サービスログイン
    ''' </summary>
    ''' <param name="useApi"></param>
    ''' <param name="clsBlog"></param>
    ''' <param name="BlogIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function LoginService(ByRef useApi As clsBlogAPI.APIINF, _
                                                ByRef clsBlog As clsBlogInf, _
                                                ByVal BlogIndex As Integer) As String
        ' On success, returns the X-WSSE header value and also stores the found link's href as the
        ' blog's endpoint. Returns "" when no matching link exists. Network and parse errors
        ' are logged, copied to LastErrorMsg and rethrown.
        LoginService = ""

        Dim strNonceDigits As String
        Dim strRequestUrl As String
        Dim strAccountId As String
        Dim strAccountPw As String
        Dim objRequest As System.Net.HttpWebRequest
        Dim streamRes As System.IO.Stream
        Dim sr As System.IO.StreamReader
        Dim strResult As String
        Dim strCreated As String

        Try
            '-----------------------
            'value設定
            '-----------------------
            strRequestUrl = useApi.e3_RequestUrl
            ' Credentials come from the blog entry at BlogIndex; this request carries only a
            ' digest of the password, never the password itself.
            strAccountId = clsBlog.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginID)
            strAccountPw = clsBlog.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.LoginPass)

            '-----------------------
            'エンドポイントを抽出
            '-----------------------
            objRequest = System.Net.HttpWebRequest.Create(strRequestUrl)
            ' The GET goes to the API record's request URL, and its response is parsed below as a
            ' feed that lists the posting link.
            objRequest.Method = "GET"

            '-----------------------
            'UsernameTokenの作成
            '-----------------------

            'PasswordDigest
            'Base64(SHA1(Nonce + Created + Password))
            Dim sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider
            ' Created is the current UTC time. The same string enters both the digest and the
            ' header, so the two must stay identical.
            strCreated = Date.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ")
            Dim rng As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
            ' A one-byte buffer, so each GetBytes call yields exactly one random byte.
            Dim rndByte(0) As Byte
            strNonceDigits = ""
            ' Twenty passes build a 20-digit nonce. Each digit is a random byte mod 9, so every
            ' digit lies between 0 and 8.
            For roop As Integer = 0 To 19
                rng.GetBytes(rndByte)
                strNonceDigits &= CStr(rndByte(0) Mod 9)
            Next
            ' The digest input is the nonce digits, Created and the password, joined in that order
            ' and encoded as UTF-8. SHA-1 gives 20 bytes, which Base64 turns into 28 characters.
            Dim hash() As Byte = sha1.ComputeHash(System.Text.Encoding.UTF8.GetBytes(strNonceDigits & strCreated & strAccountPw))
            Dim strPasswordDigest As String
            strPasswordDigest = Convert.ToBase64String(hash)
            'nonce
            Dim strNonce As String
            ' The header carries the nonce as Base64 of the 20 ASCII digits, again 28 characters,
            ' while the digest above hashed the raw digits.
            strNonce = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(strNonceDigits))

            ' The same header string is returned to ProcPost and reused on the POST, so both
            ' requests carry one nonce and one Created value.
            Dim UserNameToken As String = "UsernameToken Username=""" & strAccountId & _
                                    """, PasswordDigest=""" & strPasswordDigest & _
                                    """, Nonce=""" & strNonce & _
                                    """, Created=""" & strCreated & _
                                    """"

            objRequest.Headers.Add("X-WSSE", UserNameToken)

            '-----------------------
            'データのやり取り
            '-----------------------
            streamRes = objRequest.GetResponse().GetResponseStream()
            ' The response body is read as UTF-8 whatever charset the server declares. HTTP error
            ' statuses have already thrown in GetResponse and go to the outer handler.
            sr = New System.IO.StreamReader(streamRes, System.Text.Encoding.GetEncoding("UTF-8"))
            strResult = sr.ReadToEnd()
            sr.Close()


            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            '-------------------------------------------------------------------
            'XMLの解析
            '-------------------------------------------------------------------

            'XMLとしてロード
            Dim xdoc As New System.Xml.XmlDocument

            ' A body that is not well-formed XML throws here and goes to the outer handler.
            xdoc.LoadXml(strResult)

            ' A match leaves this inner block through Exit Try. That skips the failure message
            ' below, so the function returns the token.
            Try
                'ルートタグからたどって、子タグを順に処理していく
                For Each node As System.Xml.XmlNode In xdoc.ChildNodes
                    ' Only top-level nodes named feed are searched, and within them only direct
                    ' children named link; deeper links are ignored.
                    If node.Name = "feed" Then
                        '子タグを処理する


                        For Each nodeChild As System.Xml.XmlNode In node.ChildNodes
                            If nodeChild.Name = "link" Then
                                Dim attr As System.Xml.XmlAttribute

                                '属性を処理する
                                For Each attr In nodeChild.Attributes
                                    ' The first link whose rel contains "post" anywhere is taken.
                                    ' If it has no "href", ItemOf returns Nothing and reading
                                    ' InnerText throws.
                                    If attr.LocalName = "rel" AndAlso 0 <= attr.InnerText.IndexOf("post") Then
                                        ' Storing the href is what gives ProcPost its POST target,
                                        ' because ProcPost reads the endpoint field right after
                                        ' this function returns.
                                        clsBlog.SetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.endpoint, nodeChild.Attributes.ItemOf("href").InnerText)
                                        'セッションの取得（取得できればOK）
                                        LoginService = UserNameToken
                                        Exit Try
                                    End If
                                Next
                            End If
                        Next

                    End If
                Next

                ' Reached when no link had a matching rel. LoginService stays empty, so ProcPost
                ' returns False.
                g_clsErrorMan_Toukou.LastErrorMsg = "エンドポイントの取得に失敗しました。"
                'ログ出力
                g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                            Now.ToString() & " " _
                                            & method.DeclaringType.FullName.ToString.PadRight(10) _
                                            & "-" & method.Name.ToString.PadRight(20) & ": " _
                                            & g_clsErrorMan_Toukou.LastErrorMsg)

            Catch ex As Exception
                'ログ出力
                g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                            Now.ToString() & " " _
                                            & method.DeclaringType.FullName.ToString.PadRight(10) _
                                            & "-" & method.Name.ToString.PadRight(20) & ": " _
                                            & ex.Message.ToString())
                ' Goes to the outer handler, which logs the same message again and copies it into
                ' LastErrorMsg.
                Throw ex
            End Try

        Catch ex As Exception
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            ' Replaces any message set earlier with the exception text.
            g_clsErrorMan_Toukou.LastErrorMsg = ex.Message.ToString
            'ログ出力
            g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                        Now.ToString() & " " _
                                        & method.DeclaringType.FullName.ToString.PadRight(10) _
                                        & "-" & method.Name.ToString.PadRight(20) & ": " _
                                        & ex.Message.ToString())
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 実際の投稿処理
    ''' </summary>
    ''' <param name="clsBlog"></param>
    ''' <param name="useApiInf"></param>
    ''' <param name="strPostData"></param>
    ''' <param name="BlogIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ProcPost(ByRef clsBlog As clsBlogInf, _
                                        ByRef useApiInf As clsBlogAPI.APIINF, _
                                        ByVal strPostData As String, _
                                        ByVal BlogIndex As Integer _
                                        ) As Boolean

        ' Returns True when the POST completes and, for methods other than atom, the response
        ' contains /methodResponse/params. Returns False when the atom login yields no token or
        ' that node is missing; exceptions are logged and rethrown.
        ProcPost = False

        Dim objRequest As System.Net.HttpWebRequest
        Dim objResponse As System.Net.HttpWebResponse
        Dim bytPostData As Byte()
        Dim strResponse As String

        Dim objNode As System.Xml.XmlNode

        Dim strEndPoint As String
        Dim strSession As String
        Dim objResponseStream As System.IO.Stream
        Dim rtn As Boolean
        rtn = False

        Try
            ' "atom" methods sign in first: LoginService stores the posting link it finds as the
            ' endpoint read below.
            If useApiInf.e4_MethodName = "atom" Then
                'ログイン&セッション取得
                strSession = LoginService(useApiInf, clsBlog, BlogIndex)
                ' An empty token means LoginService has already logged the failure and set the
                ' message.
                If strSession = "" Then
                    Exit Function
                End If
            End If

            'エンドポイント取得
            strEndPoint = clsBlog.GetBlogItem(BlogIndex, clsBlogInf.ENUM_BLOGINF.endpoint)

            'WrbRequest作成
            objRequest = System.Net.WebRequest.Create(strEndPoint)
            ' For atom the endpoint is the link LoginService just stored; for other methods it
            ' must already be present in the blog entry.
            objRequest.Method = "POST"

            ' Atom bodies are always encoded as UTF-8, matching the fixed declaration in the Atom
            ' template. Other methods use the API record's encoding, the same name written into
            ' their XML declaration, so the bytes and the declaration agree.
            If useApiInf.e4_MethodName = "atom" Then
                objRequest.ContentType = "application/x.atom+xml"
                bytPostData = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(strPostData)
                ' Reuses the token built during login, with its nonce and Created value unchanged.
                objRequest.Headers.Add("X-WSSE", strSession)
            Else
                ' GetEncoding throws when the configured encoding name is unknown, and the outer
                ' handler logs it.
                bytPostData = System.Text.Encoding.GetEncoding(useApiInf.e7_EncodingType).GetBytes(strPostData)
                objRequest.ContentType = "text/xml"
            End If


            '投稿内容を設定
            objRequest.ContentLength = bytPostData.Length

            Dim body As System.IO.Stream
            ' ContentLength has just been set to the byte count, not the character count, before
            ' the stream opens. For multibyte text these differ: three kana characters in UTF-8
            ' take 9 bytes.
            body = objRequest.GetRequestStream()
            body.Write(bytPostData, 0, bytPostData.Length)
            ' Closing the request stream before GetResponse completes the body that is sent.
            body.Close()

            objResponse = Nothing

            'レスポンスデータ取得
            Dim xDoc As New System.Xml.XmlDocument

            'レスポンスを受けたら、成功かどうか、戻り値内容等を返す
            Try
                ' GetResponse throws on HTTP error statuses, and Load reads and parses the whole
                ' body before the Finally block closes the response.
                objResponse = objRequest.GetResponse
                objResponseStream = objResponse.GetResponseStream()

                xDoc.Load(objResponseStream)

            Catch ex As Exception
                Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
                g_clsErrorMan_Toukou.LastErrorMsg = ex.Message.ToString
                'ログ出力
                g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                            Now.ToString() & " " _
                                            & method.DeclaringType.FullName.ToString.PadRight(10) _
                                            & "-" & method.Name.ToString.PadRight(20) & ": " _
                                            & ex.Message.ToString())

                ' The outer handler logs this exception a second time before rethrowing it.
                Throw ex
            Finally
                If Not objResponse Is Nothing Then
                    objResponse.Close()
                End If
            End Try

            ' All text content of the response, used only in the failure message below.
            strResponse = xDoc.InnerText

            'XML解析
            objNode = xDoc.SelectSingleNode("/methodResponse/params")

            ' An XML-RPC fault response carries /methodResponse/fault instead of params, so a
            ' missing params node counts as failure. Atom responses skip this check, so any
            ' parseable XML response counts as success for them.
            If objNode Is Nothing AndAlso useApiInf.e4_MethodName <> "atom" Then
                Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
                g_clsErrorMan_Toukou.LastErrorMsg = "投稿処理に失敗しました。" & vbCrLf & strResponse
                'ログ出力
                g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                            Now.ToString() & " " _
                                            & method.DeclaringType.FullName.ToString.PadRight(10) _
                                            & "-" & method.Name.ToString.PadRight(20) & ": " _
                                            & g_clsErrorMan_Toukou.LastErrorMsg)
                ' Leaving the Try here skips rtn = True, so the function returns False.
                Exit Try
            End If

            rtn = True

        Catch ex As Exception
            'ログ出力
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            g_clsFileMan_Toukou.WriteFile(g_strErrorLogFile_Toukou, _
                                        Now.ToString() & " " _
                                        & method.DeclaringType.FullName.ToString.PadRight(10) _
                                        & "-" & method.Name.ToString.PadRight(20) & ": " _
                                        & ex.Message.ToString())

            Throw ex
        End Try
        ' rtn becomes True only when the end of the Try block is reached.
        ProcPost = rtn
    End Function

#End Region

#End Region

    ''' <summary>
    ''' The API records searched by CheckService and GetAPiInf, indexed from 1.
    ''' </summary>
    Public Shared Sub SetcolApiInf_Toukou(ByVal val As Collection)
        g_colApiInf_Toukou = val
    End Sub

    Public Shared Sub SetcolServiceName(ByVal val As Collection)
        g_colServiceName_Toukou = val
    End Sub

    ''' <summary>
    ''' Every log write in the class goes through this object.
    ''' </summary>
    Public Shared Sub SetclsFileMan(ByVal val As clsFileMan)
        g_clsFileMan_Toukou = val
    End Sub
    ''' <summary>
    ''' Receives LastErrorMsg from every failure path, so a caller reads the failure text here after
    ''' KijiToukou returns False or throws.
    ''' </summary>
    Public Shared Property parclsErrorMan() As clsErrorMan
        Get
            Return g_clsErrorMan_Toukou
        End Get
        Set(ByVal Value As clsErrorMan)
            g_clsErrorMan_Toukou = Value
        End Set
    End Property

    ''' <summary>
    ''' Collection of clsBlogInf objects, indexed by the value given to SetBlogFileToukouIndex.
    ''' </summary>
    Public Shared Sub SetcolBlogInf(ByVal val As Collection)
        g_colBlogInf_Toukou = val
    End Sub

    ''' <summary>
    ''' Path of the file that every error log line is written to.
    ''' </summary>
    Public Shared Sub SetErrorLogFile(ByVal val As String)
        g_strErrorLogFile_Toukou = val
    End Sub
    ''' <summary>
    ''' Chooses which clsBlogInf object in the collection KijiToukou uses.
    ''' </summary>
    Public Shared Sub SetBlogFileToukouIndex(ByVal val As Integer)
        g_BlogFileToukouIndex_Toukou = val
    End Sub

    ''' <summary>
    ''' Chooses the entry inside that object; it is used for every GetBlogItem and SetBlogItem call
    ''' during one post.
    ''' </summary>
    Public Shared Sub SetBLogInfToukouIndex(ByVal val As Integer)
        g_BLogInfToukouIndex_Toukou = val
    End Sub

    ''' <summary>
    ''' Raw title text; KijiToukou escapes it before inserting it into the XML.
    ''' </summary>
    Public Shared Sub SetlblKijiTitle(ByVal val As String)
        g_lblKijiTitle_Toukou = val
    End Sub
    ''' <summary>
    ''' Raw article text, escaped the same way as the title.
    ''' </summary>
    Public Shared Sub SettxtKijiToukou(ByVal val As String)
        g_txtKiji_Toukou = val
    End Sub
    ''' <summary>
    ''' Turned into the dateTime element used by the templates that send a date.
    ''' </summary>
    Public Shared Sub SetdtKijiDate(ByVal val As Date)
        g_dtKijiDate_Toukou = val
    End Sub

End Class
