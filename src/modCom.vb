''' <summary>
''' Central shared module for the program, holding three kinds of things. First, public global
''' references to the manager objects and the state of the article-posting screen. Second, constants
''' for building search and shopping service requests and the tag pairs that bracket the wanted text
''' in each response, along with the blog file header columns and the grid column names. Third,
''' enums whose integer values serve as list, tab and column positions. The globals are declared
''' without New or initial values, so object fields start as Nothing, numbers as 0 and Date as
''' Date.MinValue until code elsewhere assigns them. The two form-moving helpers are mirror images
''' that keep a pair of forms docked side by side whichever one is dragged.
''' </summary>
Module modCom

    '**********************************************
    '*                                            *
    '*　パブリック変数宣言                        *
    '*                                            *
    '**********************************************    
    Public g_clsFileMan As clsFileMan
    ''' <summary>
    ''' Like every shared manager here, this reference is Nothing until assigned, so any caller that
    ''' runs before that assignment gets a NullReferenceException on first member access.
    ''' </summary>
    Public g_clsErrorMan As clsErrorMan
    Public g_clsBLogAPI As clsBlogAPI
    Public g_clsApiMan As clsApiMan
    Public g_clsIniInf As clsIniInf
    Public g_clsKijiApi As clsKijiApi
    Public g_clsEncryption As clsEncryption
    Public g_clsReWrite As clsReWrite
    '記事投稿用
    Public g_colApiInf_Toukou As Collection 'ToukouList_APIInfのコレクション 
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection indexes from 1, whereas ListBox.SelectedIndex starts at 0,
    ''' so a list position must be increased by one before it is used as an index into these
    ''' collections.
    ''' </summary>
    Public g_colServiceName_Toukou As Collection 'SlideCombo_投稿設定記事.lstBlogList用一時保存
    ''' <summary>
    ''' These are separate variables of the same types as g_clsFileMan and g_clsErrorMan, so the
    ''' posting flow can hold its own file and error objects without touching the main ones.
    ''' </summary>
    Public g_clsFileMan_Toukou As clsFileMan 'ファイル操作記事投稿用
    Public g_clsErrorMan_Toukou As clsErrorMan 'エラー管理記事投稿用
    Public g_colBlogInf_Toukou As Collection 'SlideCombo_投稿設定記事.lstBlogList用
    Public g_strErrorLogFile_Toukou As String
    ''' <summary>
    ''' Both indexes start at 0 until assigned, which is also the first position of a 0-based list.
    ''' </summary>
    Public g_BlogFileToukouIndex_Toukou As Integer
    Public g_BLogInfToukouIndex_Toukou As Integer
    '選択中の記事
    Public g_lblKijiTitle_Toukou As String 'タイトル
    Public g_txtKiji_Toukou As String '記事
    ''' <summary>
    ''' Until assigned this holds Date.MinValue, not the current date.
    ''' </summary>
    Public g_dtKijiDate_Toukou As Date '日付
    '投稿用
    Public g_EndFlg As Boolean
    ''' <summary>
    ''' Declaring the structure leaves all its String fields as Nothing; only New
    ''' REPLACELIST_MAIN(n) sets them to empty strings. Because it is a value type, assigning it
    ''' elsewhere copies every field.
    ''' </summary>
    Public g_ReplaceInf As REPLACELIST_MAIN

    '**********************************************
    '*                                            *
    '*　共通定数定義                              *
    '*                                            *
    '**********************************************    
    '検索エンジン（Yahooリストボックス)
    ''' <summary>
    ''' yahoo検索エンドポイント
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YAHOO_ENDPOINT As String = "http://search.yahoo.co.jp/search?fr=yjdnqp&"
    ''' <summary>
    ''' yahooAPIメソッド名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YAHOO_METHOD As String = ""
    ''' <summary>
    ''' yahooAPIID固定
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YAHOO_ID As String = "appid="
    ''' <summary>
    ''' yahooAPIキーワード固定
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YAHOO_KEYWORD As String = "query="
    ''' <summary>
    ''' yahooAPI文字コード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YAHOO_CHAR As String = "EUC-JP"
    '取得対象のごく一部のタグ
    Public Const YAHOO_TAG_DIV_S As String = "<div class=""yschabstr"">"
    ''' <summary>
    ''' A plain closing div tag matches the end of any div element, so it only isolates the abstract
    ''' when searching starts from the class-specific start marker above.
    ''' </summary>
    Public Const YAHOO_TAG_DIV_E As String = "</div>"

    '検索エンジン（Googleリストボックス)
    ''' <summary>
    ''' googleエンドポイント固定
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GOOGLE_ENDPOINT As String = "http://www.google.com/search?hl=ja&"
    ''' <summary>
    ''' googleAPIメソッド名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GOOGLE_METHOD As String = ""
    ''' <summary>
    ''' googleAPIキーワード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GOOGLE_KEYWORD As String = "q="
    ''' <summary>
    ''' googleAPI文字コード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GOOGLE_CHAR As String = "SHIFT-JIS"
    '取得対象のごく一部のタグ
    Public Const GOOGLE_TAG_CLASS_S As String = "<td class=""j"">"
    ''' <summary>
    ''' This end marker is an opening span tag rather than a closing td, so the bracketed text stops
    ''' where that span begins, not at the end of the cell.
    ''' </summary>
    Public Const GOOGLE_TAG_CLASS_E As String = "<span class=a>"

    '検索エンジン（RSSNaviリストボックス)
    ''' <summary>
    ''' RSSNaviAPIエンドポイント
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RSSNAVI_ENDPOINT As String = "http://www.rssnavi.jp/rss/?k=srch_feed"
    ''' <summary>
    ''' RSSNaviAPIメソッド名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RSSNAVI_METHOD As String = ""
    ''' <summary>
    ''' RSSNaviAPIキーワード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RSSNAVI_KEYWORD As String = "kw="
    ''' <summary>
    ''' RSSNaviAPI文字コード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RSSNAVI_CHAR As String = "UTF-8"
    ''' <summary>
    ''' RSSNaviAPI取得数固定
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RSSNAVI_NUM As String = "n="
    '取得対象タグ
    Public Const RSSNAVI_TAG_TITLE_S As String = "<title>"
    ''' <summary>
    ''' The feed endpoint above ends without '?' or '&amp;', unlike the other endpoints, so
    ''' RSSNAVI_KEYWORD and RSSNAVI_NUM each need a leading '&amp;' when they are appended.
    ''' </summary>
    Public Const RSSNAVI_TAG_TITLE_E As String = "</title>"
    Public Const RSSNAVI_TAG_DESCRIPTION_S As String = "<description>"
    Public Const RSSNAVI_TAG_DESCRIPTION_E As String = "</description>"

    '検索エンジン（youtubeリストボックス)
    ''' <summary>
    ''' youtubeAPIエンドポイント
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YOUTUBE_ENDPOINT As String = "http://youtube.com/api2_rest?"
    ''' <summary>
    ''' youtubeAPIメソッド名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YOUTUBE_METHOD As String = "method=youtube.videos.list_by_tag"
    ''' <summary>
    ''' youtubeAPIID固定
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YOUTUBE_ID As String = "dev_id="
    ''' <summary>
    ''' youtubeAPIキーワード固定
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YOUTUBE_KEYWORD As String = "tag="
    ''' <summary>
    ''' youtubeAPI文字コード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const YOUTUBE_CHAR As String = "UTF-8"
    '取得対象タグ
    Public Const YOUTUBE_TAG_TITLE_S As String = "<title>"
    ''' <summary>
    ''' These markers have the same text as the RSSNavi title pair, so a change to one pair does not
    ''' carry over to the other.
    ''' </summary>
    Public Const YOUTUBE_TAG_TITLE_E As String = "</title>"
    Public Const YOUTUBE_TAG_URL_S As String = "<url>"
    Public Const YOUTUBE_TAG_URL_E As String = "</url>"
    ''' <summary>
    ''' This is the third pair for this source, bracketing the thumbnail image address, alongside
    ''' the title and url pairs.
    ''' </summary>
    Public Const YOUTUBE_TAG_IMG_S As String = "<thumbnail_url>"
    Public Const YOUTUBE_TAG_IMG_E As String = "</thumbnail_url>"

    '検索エンジン（RakutenListBox)
    ''' <summary>
    ''' rakutenAPIエンドポイント
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RAKUTEN_ENDPOINT As String = "http://api.rakuten.co.jp/rws/1.10/rest?"
    ''' <summary>
    ''' rakutenAPIメソッド名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RAKUTEN_METHOD As String = "operation=ItemSearch"
    ''' <summary>
    ''' rakutenAPIID
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RAKUTEN_ID As String = "developerId="
    ''' <summary>
    ''' Like the other prefixes, these two contain no leading '&amp;', so the caller supplies the
    ''' separator between parameters.
    ''' </summary>
    Public Const RAKUTEN_AFFILIATEID As String = "affiliateId="
    Public Const RAKUTEN_VERSION As String = "version="
    ''' <summary>
    ''' rakutenAPIキーワード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RAKUTEN_KEYWORD As String = "keyword="
    ''' <summary>
    ''' rakutenAPIソート
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RAKUTEN_SORT As String = "sort="
    ''' <summary>
    ''' rakutenAPI文字コード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RAKUTEN_CHAR As String = "UTF-8"
    '取得対象タグ
    Public Const RAKUTEN_TAG_TITLE_S As String = "<itemName>"
    Public Const RAKUTEN_TAG_TITLE_E As String = "</itemName>"
    Public Const RAKUTEN_TAG_URL_S As String = "<itemUrl>"
    Public Const RAKUTEN_TAG_URL_E As String = "</itemUrl>"
    ''' <summary>
    ''' This affiliate URL pair sits next to the plain itemUrl pair, so one response can yield both
    ''' links for the same item.
    ''' </summary>
    Public Const RAKUTEN_TAG_AFFILIATEURL_S As String = "<affiliateUrl>"
    Public Const RAKUTEN_TAG_AFFILIATEURL_E As String = "</affiliateUrl>"
    Public Const RAKUTEN_TAG_IMG_S As String = "<mediumImageUrl>"
    Public Const RAKUTEN_TAG_IMG_E As String = "</mediumImageUrl>"

    '検索エンジン（Amazon)
    ''' <summary>
    ''' amazonエンドポイント
    ''' </summary>
    ''' <remarks></remarks>
    Public Const AMAZON_ENDPOINT As String = "http://ecs.amazonaws.jp/onca/xml?"
    ''' <summary>
    ''' amazonAPIメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Public Const AMAZON_METHOD As String = "Service=AWSECommerceService"
    ''' <summary>
    ''' amazonAPIキー
    ''' </summary>
    ''' <remarks></remarks>
    Public Const AMAZON_ID As String = "AWSAccessKeyId="
    ''' <summary>
    ''' This is the only prefix in the module that already begins with '&amp;'. Adding another
    ''' '&amp;' in front of it would produce an empty parameter such as "&amp;&amp;Operation".
    ''' </summary>
    Public Const AMAZON_OPERATION As String = "&Operation=ItemSearch"
    ''' <summary>
    ''' Because this constant is empty, concatenating it adds nothing to the request.
    ''' </summary>
    Public Const AMAZON_SEARCHINDEX As String = ""
    ''' <summary>
    ''' amazonAPIキーワード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const AMAZON_KEYWORD As String = "Keywords="
    ''' <summary>
    ''' amazonAPI文字コード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const AMAZON_CHAR As String = "UTF-8"
    ''' <summary>
    ''' amazonAPIアフィリエイトコード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const AMAZON_AFFILIATEID As String = "AssociateTag="
    ''' <summary>
    ''' Only the parameter names are fixed here; the version and sort values are appended after the
    ''' '=' by the caller.
    ''' </summary>
    Public Const AMAZON_VERSION As String = "Version="
    Public Const AMAZON_SORT As String = "Sort="
    '取得対象タグ
    Public Const AMAZON_TAG_TITLE_S As String = "<Title>"
    Public Const AMAZON_TAG_TITLE_E As String = "</Title>"
    Public Const AMAZON_TAG_URL_S As String = "<DetailPageURL>"
    Public Const AMAZON_TAG_URL_E As String = "</DetailPageURL>"
    ''' <summary>
    ''' These are the same markers as the plain URL pair, so both extractions return the same
    ''' DetailPageURL element text.
    ''' </summary>
    Public Const AMAZON_TAG_AFFILIATEURL_S As String = "<DetailPageURL>"
    Public Const AMAZON_TAG_AFFILIATEURL_E As String = "</DetailPageURL>"
    ''' <summary>
    ''' This marker matches any &lt;URL&gt; element in the response, and its uppercase spelling does
    ''' not match the lowercase &lt;url&gt; used for the video source.
    ''' </summary>
    Public Const AMAZON_TAG_IMG_S As String = "<URL>"
    Public Const AMAZON_TAG_IMG_E As String = "</URL>"

    '共通固定メッセージ
    Public Const MSG_TRACE_START As String = "<処理開始>"
    ''' <summary>
    ''' MSG_TRACE_FALTEND holds the normal-completion text and MSG_TRACE_END holds the
    ''' abnormal-completion text, so pick between them by the text, not by the name.
    ''' </summary>
    Public Const MSG_TRACE_FALTEND As String = "<処理正常終了>"
    Public Const MSG_TRACE_END As String = "<処理異常終了>"

    '成功コード
    Public Const CODE_OK As Integer = 0

    '共通メッセージタイトル
    ''' <summary>
    ''' メッセージボックス共通タイトル
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MSG_TITLE As String = "メルブロライター"

    '開始処理　ブログファイル内容チェック用　ブログファイル項目
    Public Const CHECK_BLOGFILEINF_1 As String = "キー番号"
    ''' <summary>
    ''' The eight header names, in this order, are joined with commas into FORMAT_BLOGFILE and line
    ''' up one-to-one with ENUM_BLOGINF. For example, field 0 of a split header row is キー番号 and
    ''' ENUM_BLOGINF.keycode is 0, while field 7 is ログインパスワード and LoginPass is 7.
    ''' </summary>
    Public Const CHECK_BLOGFILEINF_2 As String = "サービス元"
    Public Const CHECK_BLOGFILEINF_3 As String = "タイトル"
    ''' <summary>
    ''' The URL and ID headers use full-width letters, so a header written with half-width "URL" or
    ''' "ID" does not compare equal.
    ''' </summary>
    Public Const CHECK_BLOGFILEINF_4 As String = "ＵＲＬ"
    Public Const CHECK_BLOGFILEINF_5 As String = "エンドポイント"
    Public Const CHECK_BLOGFILEINF_6 As String = "ブログＩＤ"
    Public Const CHECK_BLOGFILEINF_7 As String = "ログインＩＤ"
    Public Const CHECK_BLOGFILEINF_8 As String = "ログインパスワード"

    '開始処理　キー番号最大数
    ''' <summary>
    ''' ブログファイルキー最大値
    ''' </summary>
    ''' <remarks></remarks>
    Public Const KEYNO_MAX = 10000

    '開始処理　記事ファイルチェック用
    ''' <summary>
    ''' 記事ファイル内容
    ''' </summary>
    ''' <remarks></remarks>
    Public Const CHECK_KIJIFILE_START As String = "KIJIINF_START"
    ''' <summary>
    ''' This end marker pairs with CHECK_KIJIFILE_START, in the same order as ENUM_KIJIWORD, where
    ''' ek_start is 0 and ek_end is 1.
    ''' </summary>
    Public Const CHECK_KIJIFILE_END As String = "KIJIINF_END"

    ''' <summary>
    ''' 記事ファイル暗号キー
    ''' </summary>
    ''' <remarks></remarks>
    Public Const ENCRYPTION_KEY As String = "BLOGKIJI_KEY"

    '記事ファイル　明示　記事番号
    Public Const KIJINO As String = "●記事番号-"

    '共通　ブログファイルフォーマット
    Public Const FORMAT_BLOGFILE = CHECK_BLOGFILEINF_1 + "," +
                                   CHECK_BLOGFILEINF_2 + "," +
                                   CHECK_BLOGFILEINF_3 + "," +
                                   CHECK_BLOGFILEINF_4 + "," +
                                   CHECK_BLOGFILEINF_5 + "," +
                                   CHECK_BLOGFILEINF_6 + "," +
                                   CHECK_BLOGFILEINF_7 + "," +
                                   CHECK_BLOGFILEINF_8

    '共通　データグリットカラム名
    Public Const DATAGRID_COL_KEY As String = "colKey"
    ''' <summary>
    ''' ENUM_DATAGRID_BLOGINF puts Delete (0) and clear (1) before keycode (2), so the order of
    ''' these declarations is not the grid's column index order.
    ''' </summary>
    Public Const DATAGRID_COL_DELETE As String = "colDelete"
    Public Const DATAGRID_COL_CLEAR As String = "colClear"
    Public Const DATAGRID_COL_SERVICE As String = "colService"
    Public Const DATAGRID_COL_TITLE As String = "colTitle"
    Public Const DATAGRID_COL_URL As String = "colUrl"
    Public Const DATAGRID_COL_ENDPOINT As String = "colEndPoint"
    Public Const DATAGRID_COL_BLOGID As String = "colBlogID"
    Public Const DATAGRID_COL_LOGINID As String = "colLoginID"
    Public Const DATAGRID_COL_LOGINPASS As String = "colLoginPass"

    '共通　プレビューファイル名
    Public Const PREVIEW_FILENAME As String = "Preview.html"
    Public Const NOURL_FILENAME As String = "Illegal_URL.html"

    '共通　ツールバー使用テーブル
    Public Const SIZE_TABLE As String = "1,2,3,4,5,6,7"
    ''' <summary>
    ''' The colour names and colour values correspond by position, so splitting both strings on ','
    ''' gives matching items. For example, index 1 gives 赤 and #FF0000, and index 7 gives 白 and
    ''' #FFFFFF; both lists have eight entries.
    ''' </summary>
    Public Const COLORWORD_TABLE As String = "黒,赤,オレンジ,黄,緑,青,紫,白"
    Public Const COLORVALUE_TABLE As String = "#000000,#FF0000,#FFA500,#FFFF00,#00FF00,#0000FF,#A020F0,#FFFFFF"
    ''' <summary>
    ''' If this prompt is inserted as the first combo item, every real entry shifts down by one, so
    ''' index 0 means nothing is selected.
    ''' </summary>
    Public Const COMBO_TOP_NOTSELECT As String = "▼選択してください"

    '投稿処理　置換リスト削除用正規表現
    Public Const SEIKI_REPLACE_HTMLTAG As String = "</[a-zA-Z]+.*?>|<[a-zA-Z]+.*?>"


    '置換リストメイン構造体
    Public Structure REPLACELIST_MAIN
        ''' <summary>
        ''' List slots 1 to 4 and text slots 1 to 3 come as _B/_A pairs, while replacelist5 and the
        ''' unkerurltext group do not follow that pairing.
        ''' </summary>
        Public replacetiming As String
        Public replacelist1_B As String
        Public replacelist1_A As String
        Public replacelist2_B As String
        Public replacelist2_A As String
        Public replacelist3_B As String
        Public replacelist3_A As String
        Public replacelist4_B As String
        Public replacelist4_A As String
        Public replacelist5 As String
        Public replacetext1_B As String
        Public replacetext1_A As String
        Public replacetext2_B As String
        Public replacetext2_A As String
        Public replacetext3_B As String
        Public replacetext3_A As String
        Public unkerurltextB As String
        Public unkerurltextA As String
        Public unkerurltext As String

        ''' <summary>
        ''' VB does not allow a parameterless Sub New in a structure, so this constructor takes an
        ''' Integer, and any value works. The body sets all nineteen fields to empty strings, so
        ''' code can concatenate or compare them without first checking for Nothing.
        ''' </summary>
        Public Sub New(ByVal val As Integer)
            replacetiming = ""
            replacelist1_B = ""
            replacelist1_A = ""
            replacelist2_B = ""
            replacelist2_A = ""
            replacelist3_B = ""
            replacelist3_A = ""
            replacelist4_B = ""
            replacelist4_A = ""
            replacelist5 = ""
            replacetext1_B = ""
            replacetext1_A = ""
            replacetext2_B = ""
            replacetext2_A = ""
            replacetext3_B = ""
            replacetext3_A = ""
            unkerurltextB = ""
            unkerurltextA = ""
            unkerurltext = ""
        End Sub
    End Structure

    '**********************************************
    '*                                            *
    '*　共通列挙型宣言                            *
    '*                                            *
    '**********************************************
    'ListBoxSelectedIndex_ChangedのインデックスをEnum化したもの
    Public Enum ENUM_LISTSELECTEDINDEX
        ''' <summary>
        ''' The values run from blogfile = 0 to kijiinftoukou = 6 and identify which list raised the
        ''' selection change.
        ''' </summary>
        blogfile
        kijifile
        kijiinf
        blogfiletoukou
        bloginftoukou
        kijifiletoukou
        kijiinftoukou
    End Enum

    '検索エンジン（REST)の順序をEnum化したもの
    '修正の際には、追加のみ！
    '※配列の順序ﾀﾞｲｲの場合、定数の値も一緒に修正すること。
    Public Enum ENUM_RESTAPIINDEX
        ''' <summary>
        ''' The values run from yahoo = 0 to amazon_aff = 7. Inserting an entry before amazon, for
        ''' example, would move amazon from 6 to 7 and break any array or constant that relies on
        ''' the old positions.
        ''' </summary>
        yahoo
        google
        RssNavi
        youtube
        rakuten
        rakuten_aff
        amazon
        amazon_aff
    End Enum

    '記事ファイル編集用に、記事ファイルを読み込んで、キーワードをEnum化
    Public Enum ENUM_KIJIWORD
        ek_start
        ek_end
    End Enum

    '記事ファイル　エスケープシーケンスをEnum化
    Public Enum ENUM_KIJIINF
        ''' <summary>
        ''' The values run from Kiji = 0 to KijiFileName = 3.
        ''' </summary>
        Kiji
        KijiTitle
        KijiDate
        KijiFileName
    End Enum

    'ブログファイル　エスケープシーケンスをEnum化
    Public Enum ENUM_BLOGINF
        keycode
        Service
        Title
        url
        endpoint
        blogID
        LoginID
        LoginPass
    End Enum

    'データグリット用の列名
    Public Enum ENUM_DATAGRID_BLOGINF
        ''' <summary>
        ''' Each grid index equals the matching ENUM_BLOGINF value plus 2. For example,
        ''' ENUM_BLOGINF.Title (2) is grid column 4.
        ''' </summary>
        Delete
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

    '開始処理 ダイアログ種別 
    Public Enum ENUM_DIALOGTYPE
        ''' <summary>
        ''' Numbering starts at 1, so the values run 1 to 6, and a variable left at its default of 0
        ''' matches no dialog type.
        ''' </summary>
        openFile_blog = 1
        saveFile_blog
        openFolder_blog
        openFile_kiji
        saveFile_kiji
        openFolder_kiji
    End Enum

    '一覧　投稿時使用フラグ
    Public Enum ENUM_TOUKOULIST
        ''' <summary>
        ''' Both this enum and ENUM_TAB use blog = 0 and kiji = 1.
        ''' </summary>
        blog
        kiji
    End Enum

    '記事編集用タブ
    Public Enum ENUM_TAB
        blog
        kiji
    End Enum

    'タブメイン　ページインデックス
    Public Enum ENUM_TABMAIN_PAGEINDEX
        ''' <summary>
        ''' These values are tab page positions from 0 to 5, so reordering the pages in the tab
        ''' control changes which page each name selects.
        ''' </summary>
        bloginf
        kijiedit
        kijitoukou
        Meru
        blogsort
        kijisource
    End Enum

    '**********************************************
    '*                                            *
    '*　共通プロシージャー                        *
    '*                                            *
    '**********************************************  
    '子フォームに移動時、他のフォームと移動を同期
    'Aを動かすとBもため動く
    Public Sub MoveFormSynchronizationWithA(ByVal frmA As Form, ByVal frmB As Form)
        ' Docks frmB against the left edge of frmA, with the tops aligned. For example, if
        ' frmA.Left is 500 and frmB.Width is 200, frmB.Left becomes 300; frmA's own width is not
        ' used.
        frmB.Left = frmA.Left - frmB.Width
        frmB.Top = frmA.Top
    End Sub

    'Bを動かすと最もため動く
    Public Sub MoveFormSynchronizationWithB(ByVal frmA As Form, ByVal frmB As Form)
        ' This is the mirror of the other helper: frmA is docked to the right edge of frmB. For
        ' example, if frmB.Left is 300 and frmB.Width is 200, frmA.Left becomes 500, which
        ' restores the same layout whichever form is moved.
        frmA.Left = frmB.Left + frmB.Width
        frmA.Top = frmB.Top
    End Sub


    '現在日時の日時取得
    Public Function g_GetNow() As String

        ' One reading of the clock, so every field comes from the same instant.
        Dim dtNow As Date = Now
        '%00%00%00%00/%00%00/%00%00
        g_GetNow = dtNow.Year.ToString.PadLeft(4, "0") + "/" + _
                   dtNow.Month.ToString.PadLeft(2, "0") + "/" + _
                   dtNow.Day.ToString.PadLeft(2, "0") + " " + _
                   dtNow.Hour.ToString.PadLeft(2, "0") + ":" + _
                   dtNow.Minute.ToString.PadLeft(2, "0") + ":" + _
                   dtNow.Second.ToString.PadLeft(2, "0")

    End Function

End Module
