' Declares the application-wide constants and shared global variables that the rest of the program
' reads without qualification, since members of a VB module are visible project-wide. The
' constants fix folder and file names, slip class and slip kind codes, tax transaction codes,
' permission bit masks and log file prefixes. The Public fields hold runtime state such as folder
' paths, the logged-in company and user, processing dates, colours, decimal formats and
' operational switches. Only the printer name, m_dtC12 and the two editor character settings are
' given values here, so every other field depends on other code assigning it before it is read. A
' few Win32 window functions are also exposed through P/Invoke for bringing windows forward and
' for saving or restoring their placement.
Imports System.text
Imports System.Runtime.InteropServices
Imports System.Reflection

Imports System.Data.SqlClient

Imports GrapeCity.Win.Editors

Imports System.Drawing.Printing


Partial Public Module FK01

    ''' <summary>
    ''' Private, so only code inside FK01 can use it, while every Public member below is promoted to
    ''' project scope and is reachable without the module name.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_FK01"

#Region "共通関数の用途制限"
    ''' <summary>
    ''' 「金額・数量：割り」 子番号の使用制限
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KMK_BUNKATSU_FOR_URI As Boolean = False
#End Region


#Region "パスワード定数"
    ''' <summary>
    ''' 端末メンテナンスログインパスワード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_TANMATU_MNT_PWD As String = "<TANMATU_MNT_PASSWORD>"

    ''' <summary>
    ''' 端末クリアパスワード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_TANMATU_CLR_PWD As String = "<TANMATU_CLR_PASSWORD>"

    ''' <summary>
    ''' 管理者ログインパスワード(固定値)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_ADMIN_KOTEI_PWD As String = "<ADMIN_PASSWORD>"

    ''' <summary>
    ''' ライセンス未登録の場合に、固定に設定される端末ID
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_NO_LICENCE_TANMATU_ID As String = "AS01"

#End Region

#Region "汎用的定数"

    ''' <summary>
    ''' フォルダ名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_AVI_FOLDERNM As String = "Avi"
    ''' <summary>
    ''' Bare folder names with no separators or drive; each must be joined onto a base directory
    ''' before use, and renaming one moves every location built from it.
    ''' </summary>
    Public Const GC_VBEXE_FOLDERNM As String = "Bin"
    Public Const GC_ERRLOG_FOLDERNM As String = "ErrLog"
    Public Const GC_IMAGE_FOLDERNM As String = "Img"
    Public Const GC_REGIST_FOLDERNM As String = "Reg"
    Public Const GC_TEMP_FOLDERNM As String = "Temp"
    Public Const GC_XLS_FOLDERNM As String = "Xls"
    Public Const GC_REP_FOLDERNM As String = "RepDesign"
    Public Const GC_SKIN_FOLDERNM As String = "ComSkin"
    Public Const GC_MANUAL_FOLDERNM As String = "Manual"

    ''' <summary>
    ''' ファイル名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_MAIN_UDL_FILENM As String = "MainDB.udl"
    ''' <summary>
    ''' These file names include their extensions, unlike GC_XLS_TEMPLATE_FIX below, so they can be
    ''' appended directly after a folder path and separator.
    ''' </summary>
    Public Const GC_MAIN_INI_FILENM As String = "FkHanbai.ini"
    Public Const GC_PG_INI_FILENM As String = "FkHb_PgInfo.ini"


    ''' <summary>
    ''' Carries no extension, so any caller building a workbook name must add the suffix and the
    ''' extension itself.
    ''' </summary>
    Public Const GC_XLS_TEMPLATE_FIX As String = "FkHb_ListFmt"

    ''' <summary>
    ''' スキンファイル名
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_SKIN_FILENM_COMMON As String = "FKCommonSkin.skn"
    ''' <summary>
    ''' All three skin names end in .skn; the common skin is a separate constant from the other two,
    ''' so each skin file can be renamed or replaced on its own.
    ''' </summary>
    Public Const GC_SKIN_FILENM_HYO As String = "FKHyoSkin.skn"
    Public Const GC_SKIN_FILENM_LINE As String = "FKLineSkin.skn"


    ''' <summary>
    ''' GreenOneDirectリンク先
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_FTP_DIR As String = "ftp://203.0.113.10/home/ftp_dl/"

    ''' <summary>
    ''' Paired with GC_FTP_DIR. Const values are compiled into every referencing assembly, so a
    ''' change only takes effect once those assemblies are rebuilt.
    ''' </summary>
    Public Const GC_FTP_LOGIN_USER As String = "admin"
    Public Const GC_FTP_LOGIN_PASS As String = "<FTP_PASSWORD>"


    ''' <summary>
    ''' FAQ関連
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_FAQ_URL_COMMON As String = "https://faqsearch.example/"
    ''' <summary>
    ''' A path piece that ends with a slash, so whatever is concatenated after it starts directly
    ''' with the next segment and must not begin with another slash.
    ''' </summary>
    Public Const GC_FAQ_URL_ADD As String = "Home/Index/"

    ''' <summary>
    ''' Kept as strings so the leading zero of the second level survives; converting them to numbers
    ''' would turn "01" into 1.
    ''' </summary>
    Public Const GC_FAQ_NO_LEVEL_1 As String = "2"
    Public Const GC_FAQ_NO_LEVEL_2 As String = "01"

#End Region

#Region "伝票区分コード関連"
    ''' <summary>
    ''' 見積
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_HTU_DEN_BNR_CD As String = "0" '発注（仮発注、本発注、発注見積り、未検収、検収は一覧（１）へ）
    ''' <summary>
    ''' Each one-character class code is the first character of that class's three-character slip
    ''' kind codes below. For example, purchase class 1 prefixes 110 through 191, and estimate class
    ''' C prefixes C10 through CA4. Letters appear among the codes, so they must stay strings.
    ''' </summary>
    Public Const GC_SIR_DEN_BNR_CD As String = "1" '仕入
    Public Const GC_SHA_DEN_BNR_CD As String = "3" '社内
    Public Const GC_MIT_DEN_BNR_CD As String = "C" '見積
    Public Const GC_JYU_DEN_BNR_CD As String = "4" '受注
    Public Const GC_URI_DEN_BNR_CD As String = "5" '売上
    Public Const GC_NYK_DEN_BNR_CD As String = "6" '入出庫
    Public Const GC_NSK_DEN_BNR_CD As String = "7" '棚卸
    Public Const GC_HEN_DEN_BNR_CD As String = "8" '返品
    Public Const GC_JDO_DEN_BNR_CD As String = "9" '総務
    Public Const GC_PRD_DEN_BNR_CD As String = "A" '生産
#End Region

#Region "発注伝票区分関連"
    '区分=0
    Public Const GC_HTU_DENKU_K_HTU As String = "010"
    ''' <summary>
    ''' Within this class the second character groups the codes: 1, 2 and 3, plus 9 for TEK and
    ''' MEMO. The last character picks the kind within a group: 0 for the main line, 2 for NEB, 3
    ''' for KEI and 4 for KEI_MIHARAI, which exists only in group 1.
    ''' </summary>
    Public Const GC_HTU_DENKU_K_NEB As String = "012"
    Public Const GC_HTU_DENKU_K_KEI As String = "013"
    Public Const GC_HTU_DENKU_K_KEI_MIHARAI As String = "014"
    Public Const GC_HTU_DENKU_G_HTU As String = "020"
    Public Const GC_HTU_DENKU_G_NEB As String = "022"
    Public Const GC_HTU_DENKU_G_KEI As String = "023"
    Public Const GC_HTU_DENKU_M_HTU As String = "030"
    Public Const GC_HTU_DENKU_M_NEB As String = "032"
    Public Const GC_HTU_DENKU_M_KEI As String = "033"
    Public Const GC_HTU_DENKU_TEK As String = "090"
    Public Const GC_HTU_DENKU_MEMO As String = "091"
#End Region

#Region "仕入伝票区分関連"
    '区分=1
    Public Const GC_SIR_DENKU_K_SIR As String = "110"
    ''' <summary>
    ''' Uses the same grouping as the order class but with prefix 1, adding last digit 1 for HEN in
    ''' each of groups 1, 2 and 3; KEI_MIHARAI again exists only in group 1.
    ''' </summary>
    Public Const GC_SIR_DENKU_K_HEN As String = "111"
    Public Const GC_SIR_DENKU_K_NEB As String = "112"
    Public Const GC_SIR_DENKU_K_KEI As String = "113"
    Public Const GC_SIR_DENKU_K_KEI_MIHARAI As String = "114"
    Public Const GC_SIR_DENKU_G_SIR As String = "120"
    Public Const GC_SIR_DENKU_G_HEN As String = "121"
    Public Const GC_SIR_DENKU_G_NEB As String = "122"
    Public Const GC_SIR_DENKU_G_KEI As String = "123"
    Public Const GC_SIR_DENKU_M_SIR As String = "130"
    Public Const GC_SIR_DENKU_M_HEN As String = "131"
    Public Const GC_SIR_DENKU_M_NEB As String = "132"
    Public Const GC_SIR_DENKU_M_KEI As String = "133"
    Public Const GC_SIR_DENKU_TEK As String = "190"
    Public Const GC_SIR_DENKU_MEMO As String = "191"
#End Region

#Region "社内伝票区分関連"
    '区分=3
    Public Const GC_SHA_DENKU_K_FUR As String = "310"
    ''' <summary>
    ''' Last characters run past 9 into A and B, as in 31A and 31B, so these codes cannot be parsed
    ''' or compared as integers. The second character uses 1 and 8 for the two groups instead of 1,
    ''' 2 and 3.
    ''' </summary>
    Public Const GC_SHA_DENKU_K_TES As String = "311"
    Public Const GC_SHA_DENKU_K_GEN As String = "312"
    Public Const GC_SHA_DENKU_K_KOG As String = "313"
    Public Const GC_SHA_DENKU_K_TEG As String = "314"
    Public Const GC_SHA_DENKU_K_NEB As String = "317"
    Public Const GC_SHA_DENKU_K_SOU As String = "318"
    Public Const GC_SHA_DENKU_K_KAWASON As String = "31A"
    Public Const GC_SHA_DENKU_K_KAWAEKI As String = "31B"
    ''' <summary>
    ''' The 38x group repeats the 31x last characters 0, 1, 2, 3, 4 and 7. It has no SOU, KAWASON or
    ''' KAWAEKI, and it adds 389, which has no 31x partner.
    ''' </summary>
    Public Const GC_SHA_DENKU_M_FUR As String = "380"
    Public Const GC_SHA_DENKU_M_TES As String = "381"
    Public Const GC_SHA_DENKU_M_GEN As String = "382"
    Public Const GC_SHA_DENKU_M_KOG As String = "383"
    Public Const GC_SHA_DENKU_M_TEG As String = "384"
    Public Const GC_SHA_DENKU_M_NEB As String = "387"
    Public Const GC_SHA_DENKU_MAEFU As String = "389"

#End Region

#Region "見積伝票区分関連"
    '区分=C
    Public Const GC_MIT_DENKU_MIT As String = "C10"
    ''' <summary>
    ''' Estimate kinds follow the order layout for C10, C12, C13, C90 and C91, then use A as the
    ''' second character for the document kinds.
    ''' </summary>
    Public Const GC_MIT_DENKU_NEB As String = "C12"
    Public Const GC_MIT_DENKU_KEI As String = "C13"
    Public Const GC_MIT_DENKU_TEK As String = "C90"
    Public Const GC_MIT_DENKU_MEMO As String = "C91"
    ''' <summary>
    ''' CA1 to CA4 form two pairs, in each of which the even code is the draft form of the odd code
    ''' just before it.
    ''' </summary>
    Public Const GC_MIT_DENKU_SKE As String = "CA1"     '見積書　最新見積
    Public Const GC_MIT_DENKU_SKE_KAI As String = "CA2" '見積書　最新見積　下書き
    Public Const GC_MIT_DENKU_CKE As String = "CA3"     '見積書　顧客ごと
    Public Const GC_MIT_DENKU_CKE_KAI As String = "CA4" '見積書　顧客ごと　下書き
#End Region

#Region "受注伝票区分関連"
    ''' <summary>
    ''' 受注
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_JYU_DENKU_K_JYU As String = "410"
    ''' <summary>
    ''' Sales order kinds copy the order layout exactly with prefix 4: groups 1, 2, 3 and 9, last
    ''' digits 0, 2 and 3, and no KEI_MIHARAI.
    ''' </summary>
    Public Const GC_JYU_DENKU_K_NEB As String = "412"
    Public Const GC_JYU_DENKU_K_KEI As String = "413"
    Public Const GC_JYU_DENKU_G_JYU As String = "420"
    Public Const GC_JYU_DENKU_G_NEB As String = "422"
    Public Const GC_JYU_DENKU_G_KEI As String = "423"
    Public Const GC_JYU_DENKU_M_JYU As String = "430"
    Public Const GC_JYU_DENKU_M_NEB As String = "432"
    Public Const GC_JYU_DENKU_M_KEI As String = "433"
    Public Const GC_JYU_DENKU_TEK As String = "490"
    Public Const GC_JYU_DENKU_MEMO As String = "491"

#End Region

#Region "売上伝票区分関連"
    '区分=5
    Public Const GC_URI_DENKU_K_URI As String = "510"
    ''' <summary>
    ''' Sales kinds copy the purchase layout with prefix 5, including last digit 1 for HEN in every
    ''' group, but have no KEI_MIHARAI code.
    ''' </summary>
    Public Const GC_URI_DENKU_K_HEN As String = "511"
    Public Const GC_URI_DENKU_K_NEB As String = "512"
    Public Const GC_URI_DENKU_K_KEI As String = "513"
    Public Const GC_URI_DENKU_G_URI As String = "520"
    Public Const GC_URI_DENKU_G_HEN As String = "521"
    Public Const GC_URI_DENKU_G_NEB As String = "522"
    Public Const GC_URI_DENKU_G_KEI As String = "523"
    Public Const GC_URI_DENKU_M_URI As String = "530"
    Public Const GC_URI_DENKU_M_HEN As String = "531"
    Public Const GC_URI_DENKU_M_NEB As String = "532"
    Public Const GC_URI_DENKU_M_KEI As String = "533"
    Public Const GC_URI_DENKU_TEK As String = "590"
    Public Const GC_URI_DENKU_MEMO As String = "591"
#End Region

#Region "入出庫伝票区分関連"
    '区分=6
    Public Const GC_NYK_DENKU_K_FUR As String = "610"
    ''' <summary>
    ''' Receipt and issue kinds reuse the internal class suffixes one for one with prefix 6, so 310
    ''' pairs with 610 and 31A with 61A, and the 38x group pairs with 68x.
    ''' </summary>
    Public Const GC_NYK_DENKU_K_TES As String = "611"
    Public Const GC_NYK_DENKU_K_GEN As String = "612"
    Public Const GC_NYK_DENKU_K_KOG As String = "613"
    Public Const GC_NYK_DENKU_K_TEG As String = "614"
    Public Const GC_NYK_DENKU_K_NEB As String = "617"
    Public Const GC_NYK_DENKU_K_SOU As String = "618"
    Public Const GC_NYK_DENKU_K_KAWASON As String = "61A"
    Public Const GC_NYK_DENKU_K_KAWAEKI As String = "61B"
    ''' <summary>
    ''' 660 is the only code in this class whose second character is 6, and it has no counterpart in
    ''' the internal class.
    ''' </summary>
    Public Const GC_NYK_DENKU_K_KEKEFURI As String = "660"
    Public Const GC_NYK_DENKU_M_FUR As String = "680"
    Public Const GC_NYK_DENKU_M_TES As String = "681"
    Public Const GC_NYK_DENKU_M_GEN As String = "682"
    Public Const GC_NYK_DENKU_M_KOG As String = "683"
    Public Const GC_NYK_DENKU_M_TEG As String = "684"
    Public Const GC_NYK_DENKU_M_NEB As String = "687"
    Public Const GC_NYK_DENKU_MAEFU As String = "689"

#End Region

#Region "棚卸伝票区分関連"
    '区分=7
    Public Const GC_NSK_DENKU_NYUSYUKO As String = "710"
    ''' <summary>
    ''' Inventory kinds use 710 to 713 for the movement kinds and 790 for TEK; unlike most classes
    ''' there is no MEMO code.
    ''' </summary>
    Public Const GC_NSK_DENKU_NYUKO As String = "711"
    Public Const GC_NSK_DENKU_SYUKO As String = "712"
    Public Const GC_NSK_DENKU_TANA As String = "713"

    Public Const GC_NSK_DENKU_TEK As String = "790"
#End Region

#Region "返品伝票区分関連"
    '区分=8
    Public Const GC_HEN_DENKU_HEN As String = "810"
#End Region

#Region "総務伝票区分関連"
    '区分=9
    Public Const GC_JDO_DENKU_K_URI_ZEI As String = "961" '元区分が「受注」の「対象外(売上計上(自動))」
    ''' <summary>
    ''' Pairs a sales-side code ending in 1 with a purchase-side code ending in 5, giving 961/965,
    ''' 971/975 and 981/985. The 99x codes split into sales 991/992 and purchase 995/996/997.
    ''' </summary>
    Public Const GC_JDO_DENKU_K_SIR_ZEI As String = "965" '元区分が「発注」の「対象外(発注)」
    Public Const GC_JDO_DENKU_G_URI_ZEI As String = "971"
    Public Const GC_JDO_DENKU_G_SIR_ZEI As String = "975"
    Public Const GC_JDO_DENKU_M_URI_ZEI As String = "981"
    Public Const GC_JDO_DENKU_M_SIR_ZEI As String = "985"
    Public Const GC_JDO_DENKU_K_URI_ZEI_SEIQ As String = "991" '元区分が「請求」の「対象外(売上)」
    Public Const GC_JDO_DENKU_M_URI_ZEI_SEIQ As String = "992"
    Public Const GC_JDO_DENKU_K_SIR_ZEI_SIHA As String = "995" '元区分が「仕入」の「対象外(仕入)」
    Public Const GC_JDO_DENKU_M_SIR_ZEI_SIHA As String = "996"
    Public Const GC_JDO_DENKU_K_SIR_ZEI_SIHA_MIHARAI As String = "997" '元区分が「仕入」の「対象外(仕入)」（自動生成）
#End Region

#Region "生産伝票区分関連"
    '区分=A
    Public Const GC_PRD_DENKU_SEIHIN As String = "A10"
    ''' <summary>
    ''' Product and material kinds are A10 and A11, while A90 and A91 follow the TEK/MEMO pattern of
    ''' the other classes.
    ''' </summary>
    Public Const GC_PRD_DENKU_BUZAI As String = "A11"

    Public Const GC_PRD_DENKU_TEK As String = "A90"
    Public Const GC_PRD_DENKU_MEMO As String = "A91"
#End Region

#Region "一括税伝票"
    ''' <summary>
    ''' Declared as Integer, unlike the string codes above; the nine-digit value fits within Int32,
    ''' whose maximum is 2,147,483,647.
    ''' </summary>
    Public Const GC_IKKATUZEI_DEN_NO As Integer = 999999999
#End Region

    ''' <summary>
    ''' 全能マスタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_ALLMIGHTY_TOKSK_CD As String = "99999999999999"
    ''' <summary>
    ''' Both constants hold the same string, so a comparison against either one matches the other's
    ''' value. Use the constant for the correct master so the intent stays clear if either value
    ''' changes.
    ''' </summary>
    Public Const GC_ALLMIGHTY_SIRSK_CD As String = "99999999999999"

    ''' <summary>
    ''' 弥生会計連携時に食係で指定する定数
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_EXCEPT_YAYOI_HJO As String = "------------------------"

    ''' <summary>
    ''' 省略名称文字
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_DEADNAME_CHR As String = _
        "＊"

    ''' <summary>
    ''' 通貨コード
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_TUKA_CD_JPY As String = "JPY"


    ''' <summary>
    ''' 既定となるシステム会社コード
    ''' </summary>
    Public Const GC_DEFAULT_KAISYA_CD As String = "9999"

    '============================================================================
    ' ログフォルダに使われるログファイルは全てバックアップ
    ' ログ本体　　　→ Com01Err_****.Log　　　****　：年月日時分秒 について
    ' 実行処理ログ　→ FkHBJikkoLog_****.Log　****　：プログラムIDを付加する
    ' 上記の単位はシステム日付年月日単位で 毎年１月２日に内容をバックアップする
    ' さらに、起動時6ヶ月前のログが存在する場合は全ログファイル消去する
    '============================================================================
    Private Const C_ERRLOG_KILL_MONTH As Integer = 6

#Region "課税・非課税取引区分"
    ''' <summary>
    ''' 課税売上
    ''' </summary>
    Public Const GC_KAZEI_URI_KAZEI As String = "A2"

    ''' <summary>
    ''' 軽減税率対象売上
    ''' </summary>
    Public Const GC_KAZEI_URI_KAZEI_KEIGEN As String = "A3"

    ''' <summary>
    ''' 非課税売上
    ''' </summary>
    Public Const GC_KAZEI_URI_HIKAZEI As String = "A9"

    ''' <summary>
    ''' 課税仕入
    ''' </summary>
    Public Const GC_KAZEI_SIR_KAZEI As String = "Q2"

    ''' <summary>
    ''' 軽減税率対象仕入
    ''' </summary>
    Public Const GC_KAZEI_SIR_KAZEI_KEIGEN As String = "Q3"

    ''' <summary>
    ''' 非課税仕入
    ''' </summary>
    Public Const GC_KAZEI_SIR_HIKAZEI As String = "Q9"
#End Region

    ''' <summary>
    ''' 採番管理警告回数
    ''' </summary>
    Public Const GC_SAIBAN_WARNING_POINT As Integer = 50000

    ''' <summary>
    ''' 管理者社員CD
    ''' </summary>
    Public Const GC_ADMIN_TAN_CD As String = "9999"

#Region "権限関連の定数定義"
    ''' <summary>
    ''' 使用
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_USE As Integer = &H1
    ''' <summary>
    ''' 実行
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_EXECUTE As Integer = &H2
    ''' <summary>
    ''' 追加
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_ADD As Integer = &H4
    ''' <summary>
    ''' 修正
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_EDIT As Integer = &H8
    ''' <summary>
    ''' 削除
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_DELETE As Integer = &H10
    ''' <summary>
    ''' エクスポート
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_EXPORT As Integer = &H20
    ''' <summary>
    ''' 印刷
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_PRINT As Integer = &H40
    ''' <summary>
    ''' EXCEL
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_EXCEL As Integer = &H80

    ''' <summary>
    ''' 照会
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_SYOKAI As Integer = &H100

    ''' <summary>
    ''' 全ての権限
    ''' </summary>
    ''' <remarks></remarks>
    Public Const GC_KENGEN_MASK_ALL As Integer = &H7FFFFFFF
#End Region

#Region "ログファイル名"
    ''' <summary>
    ''' Prefixes only, with no separator, date, program identifier or extension, so whatever builds
    ''' a log file name must supply the rest.
    ''' </summary>
    Public Const GC_PREFIX_ERR_LOG As String = "Com01Err"
    Public Const GC_PREFIX_JIKKO_LOG As String = "Jikko"
#End Region

#Region "プログラム変数"

#Region "コントロールインスタンス"
    ''' <summary>
    ''' Com01コントロール
    ''' </summary>
    ''' <remarks></remarks>
    Public gcnnMain As Com01

#End Region

#Region "フォルダパス"
    ''' <summary>
    ''' フォルダ名
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrDirNm As String
    ''' <summary>
    ''' These path fields start as Nothing. VB's &amp; operator treats Nothing as an empty string,
    ''' so joining one before it is set yields a relative name instead of raising an error.
    ''' </summary>
    Public gstrAviDirNm As String
    Public gstrExeDirNm As String
    Public gstrLogDirNm As String
    Public gstrMyLogDirNm As String
    Public gstrRegDirNm As String '使われていません
    Public gstrMyRegDirNm As String
    Public gstrImgDirNm As String
    Public gstrTmpDirNm As String
    Public gstrMyTmpDirNm As String
    Public gstrXlsDirNm As String
    Public gstrRepDirNm As String
    Public gstrSkinDirNm As String
    Public gstrManualDirNm As String

    ''' <summary>
    ''' ファイル名
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrMyIniFullPath As String 'フルパス型のファイル名
    Public gstrMyPgIniFullPath As String '２０１０．０３．２７ＩＮＩ内容をＤＢ移行

#End Region

#Region "ログインユーザー情報関連：主としてログイン時に読込"
    ''' <summary>
    ''' Company code and names are separate strings that nothing here keeps in step; setting the
    ''' code alone leaves the name fields describing the previous company.
    ''' </summary>
    Public gstrKaiCd As String        'ログイン会社コード
    Public gstrKaiMei As String        '　　　　　社名
    Public gstrKaiRyk As String        '　　　　　社名略称


    ''' <summary>
    ''' 基本処理日付変数
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrSetlYmd As String    '決算月度から得られる処理日
    ''' <summary>
    ''' The year, month and day fields are independent copies, and changing gstrSyoriYmd does not
    ''' update them, so any code that moves the processing date must set all four together.
    ''' </summary>
    Public gstrSyoriYmd As String    '基本処理日付年月日
    Public gstrSyoriYear As String    '基本処理日付年
    Public gstrSyoriMonth As String    '基本処理日付月
    Public gstrSyoriDay As String    '基本処理日付日

    ''' <summary>
    ''' ユーザー情報関連
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrInpMan As String        'ログインユーザー
    ''' <summary>
    ''' Like the company fields, these user fields are only declared here and remain Nothing until
    ''' the login step assigns them.
    ''' </summary>
    Public gstrInpBuka As String        '　　　　部加コード
    Public gstrInpJigyou As String        '　　　　事業所コード

    Public gstrTanmatu As String        'ログイン時の端末名
    Public gstrTanmatuName As String
#End Region

#Region "FAQ関連"
    ''' <summary>
    ''' These hold the calling screen's values and are shared by every screen, so they must be
    ''' refreshed each time a different screen opens the FAQ, or the previous caller's values
    ''' remain.
    ''' </summary>
    Public gstrFAQ_VerNo As String '呼び出し側の画面バージョンNo
    Public gstrFAQ_UserId As String '呼び出し側のユーザーID
    Public gstrFAQ_Url As String '呼び出し側のURL
#End Region

    ''' <summary>
    ''' 登録に使われた伝票番号
    ''' 登録後の検索に向けて伝票から遡って検索参照に使うフィールドです
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrTsutiDenpyo As String

#Region "フォームセッティング"
    ''' <summary>
    ''' glngKyokaKbn is an Integer despite its lng prefix, so assigning a Long to it needs a
    ''' narrowing conversion under Option Strict.
    ''' </summary>
    Public gstrFormCaption As String        'フォームのキャプション
    Public gstrPgID As String        '　　　　　　ＩＤ
    Public gstrPgNm As String        '　　　　　　名称
    Public glngKyokaKbn As Integer      '　　　　　　許可区分

#End Region

#Region "追加パラメーター"
    ''' <summary>
    ''' A dynamic array declared without bounds, so it is Nothing until assigned; check for Nothing
    ''' before reading Length or indexing into it.
    ''' </summary>
    Public gstrAddParam() As String
#End Region

    ''' <summary>
    ''' Stored as Integer while the Win32 declarations below take IntPtr, so the value must be
    ''' wrapped with New IntPtr before it is passed to those calls.
    ''' </summary>
    Public glngMainMenu_hWnd As Integer

    Public gstrInpManNm As String
    ''' <summary>
    ''' gstrComputerName is kept apart from gstrTanmatu, so the machine name and the terminal name
    ''' used at login can differ.
    ''' </summary>
    Public gstrComputerName As String

#Region "基本色関連"
    '----------------------------------------------------------------------------------------
    ' フォーム色
    '----------------------------------------------------------------------------------------
    Public gcolorFormBack As Color
    ''' <summary>
    ''' Color is a structure, so each unassigned colour field holds Color.Empty rather than Nothing
    ''' and needs no null check.
    ''' </summary>
    Public gcolorFormFore As Color
    '----------------------------------------------------------------------------------------
    ' タイトル色
    '----------------------------------------------------------------------------------------
    Public gcolorTitleBack As Color
    Public gcolorTitleFore As Color
    '----------------------------------------------------------------------------------------
    ' ラベル色
    '----------------------------------------------------------------------------------------
    Public gcolorLabelBack As Color
    Public gcolorLabelFore As Color
    '----------------------------------------------------------------------------------------
    ' ボタン色
    '----------------------------------------------------------------------------------------
    Public gcolorButtonBack As Color
    Public gcolorButtonFore As Color
    '----------------------------------------------------------------------------------------
    ' 合計色
    '----------------------------------------------------------------------------------------
    Public gcolorGokeiBack As Color
    Public gcolorGokeiFore As Color
    '----------------------------------------------------------------------------------------
    ' 一覧表行道
    '----------------------------------------------------------------------------------------
    Public gcolorChangeRow As Color
    ''' <summary>
    ''' Alternate-row, highlight and edit-mode colours are separate fields, so a colour scheme
    ''' change has to assign each of them.
    ''' </summary>
    Public gcolorLightBlue As Color
    Public gcolorModeNew As Color
    Public gcolorModeEdt As Color
    Public gcolorModeDel As Color

    'ロック色、非ロック色
    Public glngColorLock As Color
    ''' <summary>
    ''' Both fields are typed Color despite the lng prefix, so they can be assigned straight to a
    ''' control's BackColor.
    ''' </summary>
    Public glngColorUnLock As Color

#End Region

#Region "小数点関連"
    ''' <summary>
    ''' 単価小数点書式（表示用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtTankaSyosuDisp As String

    ''' <summary>
    ''' 数量小数点書式（表示用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtSurSyosuDisp As String

    ''' <summary>
    ''' 重量小数点書式（表示用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtJurSyosuDisp As String

    ''' <summary>
    ''' 長さ小数点書式（表示用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtNagasaSyosuDisp As String

    ''' <summary>
    ''' 単価小数点書式（計算用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtTankaSyosuCalc As String

    ''' <summary>
    ''' 数量小数点書式（計算用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtSurSyosuCalc As String

    ''' <summary>
    ''' 重量小数点書式（計算用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtJurSyosuCalc As String

    ''' <summary>
    ''' 長さ小数点書式（計算用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtNagasaSyosuCalc As String

    ''' <summary>
    ''' 重量有効桁小数点書式（計算用）
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtJurYukoCalc As String

    ''' <summary>
    '''単価小数点書式（表示用）品目マスタ入力チェック用
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtHinMstTankaSyosuDisp As String

    ''' <summary>
    ''' 数量小数点書式（表示用）品目マスタ入力チェック用
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtHinMstSurSyosuDisp As String

    ''' <summary>
    ''' 重量小数点書式（表示用）品目マスタ入力チェック用
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtHinMstJurSyosuDisp As String

    ''' <summary>
    ''' 長さ小数点書式（表示用）品目マスタ入力チェック用
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrFmtHinMstNagasaSyosuDisp As String
#End Region

#End Region

#Region "DataTable型変数宣言"
    ''' <summary>
    ''' Public despite its m_ prefix and explicitly initialised to Nothing, so every reader must
    ''' check for Nothing before touching Rows or Columns.
    ''' </summary>
    Public m_dtC12 As DataTable = Nothing
#End Region

#Region "運用ci株式会社構成New2形"
    ''' <summary>
    ''' Start date and closing month-day are strings. The closing value is a month-day pair only, as
    ''' its range comment shows, so it carries no year of its own.
    ''' </summary>
    Public gunyKAISI_YMD As String 'システム開始年月日
    Public gunyKESSAN_MD As String '決算月度  0801～0731の指定
    ''' <summary>
    ''' 消費税算出方法
    ''' </summary>
    ''' <remarks>税抜請求・税込請求の方法を選択</remarks>
    Public gunyZEI_SANSYUTU As genmZeiSansyutu
    ''' <summary>
    ''' The genm fields are enums, and an unassigned enum field holds zero, which matches whichever
    ''' member of its enum is defined as zero.
    ''' </summary>
    Public gunyZEI_KEISAN As genmZeiKeisan '消費税計算方法

    Public gunyZEI_CD As String 'システム利用課税
    ''' <summary>
    ''' Integer line count, so it reads 0 before the settings are loaded.
    ''' </summary>
    Public gunyTAX_LAST_LINE_NO As Integer '税の行数

    ''' <summary>
    ''' Sales and purchase defaults for taxable and non-taxable cases are four independent fields,
    ''' so each side and case must be loaded and read separately.
    ''' </summary>
    Public gunyKAZEI_URI_CD As String 'システム初期課税区分：売上
    Public gunyKAZEI_SIR_CD As String 'システム初期課税区分：仕入
    Public gunyHIKZI_URI_CD As String 'システム初期対象外区分：売上
    Public gunyHIKZI_SIR_CD As String 'システム初期対象外区分：仕入

    ''' <summary>
    ''' All four bounds are strings, so range checks against them compare text; every value must
    ''' share one fixed digit layout for text order to match date order.
    ''' </summary>
    Public gunyINP_MIN_YMD As String 'システム入力可能年月日最小値範囲
    Public gunyINP_MAX_YMD As String 'システム入力可能年月日最大値範囲
    Public gunyINP_MIN_YMD_JYUHTU As String '受発在庫用入力範囲最小値(入力可能年月日最小値範囲よりも１月古い最小値を取る)
    Public gunyINP_MAX_YMD_JYUHTU As String '受発在庫用入力範囲最大値(システム開始年月日＋各伝票日付で比較し、新しい日付をセット)

    Public gunyINP_TAN_KBN As genmInpTanKbn 'システム入力担区分
    Public gunyYUKOUZAIKO_KBN As genmYukoZaikoKbn '有効在庫数区分：

    ''共通のマスタルール
    Public gunyDLT_LOG_YMD As String '論理削除基準年月日
    ''' <summary>
    ''' Two deletion baselines, one by date and one by closing date, are kept side by side and are
    ''' not derived from each other here.
    ''' </summary>
    Public gunyDLT_SETL_YMD As String '論理削除基準決算日

    Public gunyTOKHIN_TANKA_KBN As genmTokhinTankaKbn '標準単価
    Public gunySIRHIN_TANKA_KBN As genmSirhinTankaKbn

    ''' <summary>
    ''' Many switches share the genmKyokaKbn type, so a value meant for one switch can be assigned
    ''' to another without a compile error; check the field name when editing.
    ''' </summary>
    Public gunyUSE_SOUKO As genmKyokaKbn '倉庫使用区分
    Public gunyUSE_IRISU_CASE As genmKyokaKbn '入数使用区分

    ''' <summary>
    ''' The three checks share genmCheck3Type, while the neighbouring on/off options use
    ''' genmKyokaKbn, so the check settings can take more values than a plain permit flag.
    ''' </summary>
    Public gunyCHECK_GENKAWARE As genmCheck3Type '原価割・標準原価割区分チェック区分
    Public gunyCHECK_ZAIKO As genmCheck3Type '在庫チェック区分
    Public gunyPRIORITY_YUKOZAIKO As genmKyokaKbn '有効在庫優先区分
    Public gunyCHECK_YOSINGAKU As genmCheck3Type '与信額チェック区分
    Public gunyJYU_YOSHIN_CHECK As genmKyokaKbn '受発与信額チェック
    Public gunyUSE_RELAY_SOUKO_HENKO As genmKyokaKbn '中継倉庫自動変更区分
    Public gunyUSE_NYUKN_KESI As genmKyokaKbn '入金消込区分
    Public gunyUSE_SHA_KESI As genmKyokaKbn

    Public gunyJYU_USE_MITGENKA As genmKyokaKbn
    Public gunyJYU_USE_DOJIHTU As genmKyokaKbn
    Public gunyURI_AUTO_SYUKKAKBN As genmKyokaKbn '売上自動出荷区分
    Public gunyURI_HISSU_JYUNO As genmKyokaKbn '売上の受注番号必須区分
    Public gunyURI_USE_JYUGENKA As genmKyokaKbn '受注原価使用区分
    Public gunyURI_USE_DOJISIR As genmKyokaKbn
    Public gunyHTU_HISSU_JYUNO As genmKyokaKbn '発注の受注番号必須区分
    Public gunySIR_HISSU_HTUNO As genmKyokaKbn '仕入の発注番号必須区分
    Public gunySIR_AUTO_SYUKKAKBN As genmKyokaKbn '仕入自動出荷区分
    Public gunyPRD_USE_DOJIHTU As genmKyokaKbn

    Public gunyUSE_ZEIDENPYU As genmKyokaKbn '伝票消費税使用区分
    Public gunyUSE_GENKA_TO_TANKA As genmKyokaKbn '原価→単価

    Public gunyTANA_SUR_KBN As genmTanaSurKbn '棚卸数量区分：金額区分
    Public gunyRIREKI_KBN As genmRirekiKbn '履歴区分：履歴作成区分

    Public gunyTANA_HOU As genmTanaHou '棚卸方法区分
    Public gunyCALC_LAST_SIR_TNK As genmCalcLastSirTnk 'システム最終仕入単価更新
    Public gunyGENKA_HOU As genmGenkaHou '原価方法区分
    Public gunyZAIKO_KJN As genmZaikoKjn '在庫管理区分
    ''' <summary>
    ''' Accounting-link, journal department, unpaid-posting and mobile shipping settings are enums,
    ''' so a new choice needs a new enum member rather than a new string value.
    ''' </summary>
    Public gunyKAIKEI_SOFT As genmKaikeiSoft '会計ソフト名
    Public gunySIWAKE_BMN As genmSiwakeBmn '仕分部門運用
    Public gunyMIHARAI_OPTION As genmMiharaiOption '未払計上運用
    Public gunyMOBILE_SYUKKA_OPTION As genmMobileSyukkaOption 'モバイル出荷運用
    Public gunyGAIKOKU_RIYO As genmKyokaKbn '外国通貨の利用

    ''部形全体
    Public gunyBUGYO_21_WAREKI_HOSEI As Integer '２１世紀対策用西暦和暦変換（＝２８１８年問題）
    ''' <summary>
    ''' Digit counts for account, sub-account, department, partner and slip codes are Integers that
    ''' stay 0 until loaded; used as a padding width before then, PadLeft(0) would leave a code
    ''' unchanged.
    ''' </summary>
    Public gunyBUGYO_I_KETA_KMK_CD As Integer '部形全体の科目コードの変更
    Public gunyBUGYO_I_KETA_HJO_CD As Integer '部形全体の補助科目コードの変更
    Public gunyBUGYO_I_KETA_BMN_CD As Integer '部形全体の部門コードの変更
    Public gunyBUGYO_I_KETA_TORSK_CD As Integer '部形全体の取引先コードの変更
    Public gunyBUGYO_I_KETA_DEN_NO As Integer '部形全体の伝票コードの変更

    ''運用アイデア関連
    Public gunyAKAKUROTENKI_KBN As genmAkakuroTenkiKbn '赤黒転記区分
    Public gunyTENKIKYOKA_KBN As genmKyokaKbn '転記許可区分
    Public gunySIHAKYOKA_KBN As genmKyokaKbn '支払い許可区分
    Public gunyTANAKYOKA_KBN As genmKyokaKbn '棚卸許可区分

    ''起動時初期
    Public gunyKNSK_INIT_JIGYOU As genmKnskInitJigyou '起動時事業所区分
    Public gunyKNSK_INIT_URI_NOUNYU As genmKnskInitUriNounyu '受発注、売上の起動時納入・出荷区分
    Public gunyKNSK_INIT_URI_HIN As genmKnskInitUriHin '受発注、売上の起動時品名区分
    Public gunyKNSK_INIT_SIR_CHOKUSO As genmKnskInitSirChokuso '仕入の起動時直送区分
    Public gunyKNSK_INIT_SIR_HIN As genmKnskInitSirHin '仕入・発注の起動時品名を最終にする
    Public gunyDENPYO_KENSAKU_INIT_ON As genmKyokaKbn '伝票一覧検索の初期設定
    '一覧検索の初期設定　マスタ
    Public gunyMST_SEARCH_TOP As Integer '得意先、仕入先、品目マスタ
    ''' <summary>
    ''' Row counts for master and slip searches are Integers that default to 0 until the settings
    ''' are loaded.
    ''' </summary>
    Public gunyDEN_SEARCH_TOP As Integer '各伝票

    ''表示設定
    Public gunyHYOJI_SETTEI_TANTO As genmKyokaKbn '表示設定・担当者

    ''メール設定
    Public gunyMAIL_PORT As Integer 'ポート番号
    ''' <summary>
    ''' The port is an Integer and the server a String; before loading they are 0 and Nothing, so no
    ''' mail host is available until the settings are read.
    ''' </summary>
    Public gunySMTP_SERVER As String 'SMTPサーバ
    Public gunyPRD_MAIL_TO As String '生産自動計算時必要数算出自動メール設定
    ''' <summary>
    ''' Retry count for the production auto-calculation, held as an Integer that is 0 until loaded.
    ''' </summary>
    Public gunyPRD_KAISO_COUNT As Integer '生産自動計算時再試行回数

    ''承認ワークフロー設定
    Public gunyMIT_APPROVAL_DENPYO As genmSiyoKbn '見積
    ''' <summary>
    ''' One approval switch per slip class, all of type genmSiyoKbn and each set independently of
    ''' gunySYOUNIN_OPTION below.
    ''' </summary>
    Public gunyJYU_APPROVAL_DENPYO As genmSiyoKbn '受注
    Public gunyURI_APPROVAL_DENPYO As genmSiyoKbn '売上
    Public gunyHTU_APPROVAL_DENPYO As genmSiyoKbn '発注
    Public gunySIR_APPROVAL_DENPYO As genmSiyoKbn '仕入

    '追加分
    Public gunySYOUNIN_OPTION As genmSyouninOption '承認オプション

    'BtoB連携用
    Public gunyBTOB_OPTION As genmSiyoKbn

    Public gunySEIQ_CSV As genmSiyoKbn 'CSV


    ''FB引き落とし連携
    Public gunyFB_HIKI_NYUKIN_OPTION As genmSiyoKbn 'FB引き落とし・入金運用
    ''' <summary>
    ''' The fee minimum and maximum are Decimal, so money values avoid binary floating-point
    ''' rounding; nothing here enforces that the minimum does not exceed the maximum.
    ''' </summary>
    Public gunyFB_NYUKIN_FORMAT As genmFbNyukinFormat 'FB入金フォーマット
    Public gunyFB_NYUKIN_SEARCH_SEQSK As genmFbNyukinSearch 'FB入金検索順序 
    Public gunyFB_NYUKIN_TESURYO_AUTO As genmKyokaKbn 'FB入金手数料自動更新
    Public gunyFB_NYUKIN_TESURYO_MIN As Decimal 'FB入金手数料最小値
    Public gunyFB_NYUKIN_TESURYO_MAX As Decimal 'FB入金手数料最大値

#End Region

#Region "運用系項目の名前用変数"
    ''' <summary>
    ''' These Integer digit counts sit beside the format strings declared earlier. The two sets are
    ''' separate fields, so changing a count does not rebuild its matching format string.
    ''' </summary>
    Public gKetaTANKA_SYOSU_DISP As Integer          '単価小数点書式（表示用）
    Public gKetaSUR_SYOSU_DISP As Integer            '数量小数点書式（表示用）
    Public gKetaJUR_SYOSU_DISP As Integer            '重量小数点書式（表示用）
    Public gKetaNAGASA_SYOSU_DISP As Integer            '長さ小数点書式（表示用）
    Public gKetaTANKA_SYOSU_CALC As Integer          '単価小数点書式（計算用）
    Public gKetaSUR_SYOSU_CALC As Integer            '数量小数点書式（計算用）
    Public gKetaJUR_SYOSU_CALC As Integer            '重量小数点書式（計算用）
    Public gKetaNAGASA_SYOSU_CALC As Integer            '長さ小数点書式（計算用）
    ''' <summary>
    ''' Item-master display counts are kept apart from the general display counts, so item entry
    ''' checks can use a different precision from the slip screens.
    ''' </summary>
    Public gKetaHINMST_TANKA_SYOSU_DISP As Integer          '単価小数点書式（表示用）品目マスタ入力チェック用
    Public gKetaHINMST_SUR_SYOSU_DISP As Integer            '数量小数点書式（表示用）品目マスタ入力チェック用
    Public gKetaHINMST_JUR_SYOSU_DISP As Integer            '重量小数点書式（表示用）品目マスタ入力チェック用
    Public gKetaHINMST_NAGASA_SYOSU_DISP As Integer            '長さ小数点書式（表示用）品目マスタ入力チェック用

#End Region

#Region "運用系項目、企画系項目の名前変数"
    ''' <summary>
    ''' 企画系項目の名前用変数
    ''' </summary>
    ''' <remarks></remarks>
    Public gstrKIKAKU_TITLE As String

    ''得意先用
    Public gstrTOKSK_KBN1 As String
    ''' <summary>
    ''' Labels for five customer categories. The supplier and item category sets also run from 1 to
    ''' 5, while item classification runs to 6.
    ''' </summary>
    Public gstrTOKSK_KBN2 As String
    Public gstrTOKSK_KBN3 As String
    Public gstrTOKSK_KBN4 As String
    Public gstrTOKSK_KBN5 As String

    ''仕入先用
    Public gstrSIRSK_KBN1 As String
    Public gstrSIRSK_KBN2 As String
    Public gstrSIRSK_KBN3 As String
    Public gstrSIRSK_KBN4 As String
    Public gstrSIRSK_KBN5 As String

    ''品目マスタ用
    '商品区分
    Public gstrHIN_KBN1 As String
    Public gstrHIN_KBN2 As String
    Public gstrHIN_KBN3 As String
    Public gstrHIN_KBN4 As String
    Public gstrHIN_KBN5 As String

    '商品分類
    Public gstrHIN_BNR1 As String
    Public gstrHIN_BNR2 As String
    Public gstrHIN_BNR3 As String
    Public gstrHIN_BNR4 As String
    Public gstrHIN_BNR5 As String
    Public gstrHIN_BNR6 As String

#End Region

#Region "部品関係"

    ''' <summary>
    ''' Fills a WINDOWPLACEMENT for the given window, whose length member must be set to the
    ''' structure's size before the call. A return of 0 means failure, and because SetLastError is
    ''' True the error code is then available from Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Function GetWindowPlacement(ByVal hWnd As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
    End Function

    ''' <summary>
    ''' Applies a WINDOWPLACEMENT to the given window; the same length rule and zero-on-failure
    ''' result apply as for GetWindowPlacement.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Function SetWindowPlacement(ByVal hWnd As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
    End Function

    ''' <summary>
    ''' ExactSpelling with CharSet.Ansi binds to the exported name exactly as written; the function
    ''' takes only a handle, so the character set does not change the call.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Function BringWindowToTop(ByVal hWnd As IntPtr) As Integer
        '最前面を指定する
    End Function

    ''' <summary>
    ''' Windows may refuse to change the foreground window when the calling process is not itself in
    ''' the foreground, in which case the call returns 0, so callers should not assume the window
    ''' came forward.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Function SetForegroundWindow(ByVal hWnd As IntPtr) As Integer
        '最前面を指定する
    End Function


#End Region

#Region "印刷制御"
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so comparisons and Length work before any
    ''' printer name is stored.
    ''' </summary>
    Public gstrDefaultPrinterNm As String = ""
#End Region

    ''' <summary>
    ''' Both settings are built once when the module initialises and are shared by every reader of
    ''' the field. Master codes permit symbols but not half-width kana, while slip numbers permit
    ''' neither.
    ''' </summary>
    Public gusrEditerCharSet_MstCd As New gtypCdTxtEditorCharSetting(PI_PermitKanaHalf:=False, PI_PermitKigo:=True)
    Public gusrEditerCharSet_DenNo As New gtypCdTxtEditorCharSetting(PI_PermitKanaHalf:=False, PI_PermitKigo:=False)

End Module
