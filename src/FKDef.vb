''' <summary>
''' Members of a VB Module are Shared and reachable throughout MiteRio without the FKDef prefix. A
''' same-named member in another imported module makes unqualified uses ambiguous.
''' </summary>
Public Module FKDef
    ''' <summary>
    ''' 伝票番号の最大値　999999999
    ''' </summary>
    Public Const GC_DATA_NO_MAX As Integer = 999999999
    ''' <summary>
    ''' 伝票番号の最小値　1
    ''' </summary>
    Public Const GC_DATA_NO_MIN As Integer = 1
    ''' <summary>
    ''' Nine is the digit count of GC_DATA_NO_MAX (999999999 is nine nines), so a field this wide
    ''' can never hold a number above the maximum. The two constants must change together. The
    ''' HTU_NO, JYU_NO and MIT_NO widths of 9 in the enums below match this value as separate
    ''' literals.
    ''' </summary>
    Public Const GC_DATA_NO_KETA_MAX As Integer = 9

    ''' <summary>
    ''' 行の最大値　255
    ''' </summary>
    Public Const GC_LINE_NO_MAX As Integer = 255
    ''' <summary>
    ''' 行の最小値　1
    ''' </summary>
    Public Const GC_LINE_NO_MIN As Integer = 1
    ''' <summary>
    ''' 255 has three digits, but a three-digit width also admits 256 through 999. The width alone
    ''' does not enforce GC_LINE_NO_MAX; the value must still be compared against the maximum.
    ''' </summary>
    Public Const GC_LINE_NO_KETA_MAX As Integer = 3

    '入力項目文字列サイズ定義
    Public Const GC_IRI_SUR_MAX As Integer = 999999 'パラメータの整数項目入力時の最大値
    ''' <summary>
    ''' The minimum is the exact negative of the maximum. Negative integer parameters are therefore
    ''' accepted up to the same magnitude as positive ones.
    ''' </summary>
    Public Const GC_IRI_SUR_MIN As Integer = -999999 'パラメータの整数項目入力時の最小値
    Public Const GC_IRI_SUR_KETA_MAX As Integer = 6 'パラメータの整数項目入力時の最大桁数

    ''' <summary>
    ''' 99999 is five nines, which matches GC_CASE_SUR_KETA_MAX = 5. This range is one digit
    ''' narrower than the integer parameter range above it.
    ''' </summary>
    Public Const GC_CASE_SUR_MAX As Integer = 99999 'ケース入数入力時の最大値
    Public Const GC_CASE_SUR_MIN As Integer = -99999 'ケース入数入力時の最小値
    Public Const GC_CASE_SUR_KETA_MAX As Integer = 5 'ケース入数入力時の最大桁数

    ''' <summary>
    ''' The D suffix makes these literals Decimal, matching the declared type, so the limits compare
    ''' exactly with Decimal quantities. 9999999 is seven nines, which matches GC_SUR_KETA_MAX.
    ''' </summary>
    Public Const GC_SUR_MAX As Decimal = 9999999D '数量入力時の最大値
    Public Const GC_SUR_MIN As Decimal = -9999999D '数量入力時の最小値
    Public Const GC_SUR_KETA_MAX As Integer = 7 '数量入力時の最大桁数
    ''' <summary>
    ''' Weight uses the same seven-digit range as quantity. The two sets of constants are separate,
    ''' so changing one does not move the other.
    ''' </summary>
    Public Const GC_JUR_MAX As Decimal = 9999999D '重量入力時の最大値
    Public Const GC_JUR_MIN As Decimal = -9999999D '重量入力時の最小値
    Public Const GC_JUR_KETA_MAX As Integer = 7 '重量入力時の最大桁数
    ''' <summary>
    ''' 999999999 would fit in an Integer, but it is declared Decimal like its neighbours.
    ''' Comparisons against Decimal unit prices then need no type conversion. Nine nines matches
    ''' GC_TANKA_KETA_MAX = 9.
    ''' </summary>
    Public Const GC_TANKA_MAX As Decimal = 999999999D '単価入力時の最大値
    Public Const GC_TANKA_MIN As Decimal = -999999999D '単価入力時の最小値
    Public Const GC_TANKA_KETA_MAX As Integer = 9 '単価入力時の最大桁数
    ''' <summary>
    ''' 99999999999 has eleven digits and exceeds the Integer maximum of 2,147,483,647. An Integer
    ''' constant would not compile, so Decimal is needed to hold it exactly. The digit count matches
    ''' GC_KIN_KETA_MAX = 11.
    ''' </summary>
    Public Const GC_KIN_MAX As Decimal = 99999999999D '金額入力時の最大値
    Public Const GC_KIN_MIN As Decimal = -99999999999D '金額入力時の最小値
    Public Const GC_KIN_KETA_MAX As Integer = 11 '金額入力時の最大桁数
    ''' <summary>
    ''' 9999.9999 has four digits before the point and four after. GC_RATE_KETA_MAX therefore counts
    ''' only the integer part, and GC_RATE_KETA_SYOSU_MAX counts the fraction. This is the only
    ''' range here that allows no negative value, since the minimum is 0.
    ''' </summary>
    Public Const GC_RATE_MAX As Decimal = 9999.9999D '料率入力最大値
    Public Const GC_RATE_MIN As Decimal = 0D '料率入力時の最小値
    Public Const GC_RATE_KETA_MAX As Integer = 4 '料率入力時の最大桁数
    ''' <summary>
    ''' The fractional width is four, which matches the four places in GC_RATE_MAX. Widening one
    ''' without the other lets input carry digits that the maximum cannot express.
    ''' </summary>
    Public Const GC_RATE_KETA_SYOSU_MAX As Integer = 4 '料率入力時の小数点以下の最大桁数

    '文字列がNULL時の初期長を定義
    Public Const GC_BYTE_DEN_BNR_CD As Integer = 1 '伝票番号
    ''' <summary>
    ''' Three equals the DENKU_CD width used in every detail and header enum below that has that
    ''' member.
    ''' </summary>
    Public Const GC_BYTE_DENKU_CD As Integer = 3 '伝票区分
    ''' <summary>
    ''' Ten equals gbytKengen.PG_ID.
    ''' </summary>
    Public Const GC_BYTE_PGID As Integer = 10 'プログラムID
    ''' <summary>
    ''' Three equals the KAZEI_CD width in the detail enums.
    ''' </summary>
    Public Const GC_BYTE_KAZEI As Integer = 3 '課税区分
    ''' <summary>
    ''' Forty equals the KENMEI width in gbytHtuHd, gbytJyuHd, gbytMitHd, gbytSirHd and gbytUriHd.
    ''' </summary>
    Public Const GC_BYTE_KENMEI As Integer = 40 '件名
    ''' <summary>
    ''' One hundred equals the GOTANTOU and NOUNYU_GOTANTOU widths in the header and partner enums.
    ''' </summary>
    Public Const GC_BYTE_GOTANTO As Integer = 100 '御担当者
    ''' <summary>
    ''' Sixty equals TOKSK_TNO in gbytJyuHd and gbytUriHd.
    ''' </summary>
    Public Const GC_BYTE_TOKSKTNO As Integer = 60 '代表注番
    ''' <summary>
    ''' Ten equals TEG_NO in gbytNyuknBd and gbytShaBd.
    ''' </summary>
    Public Const GC_BYTE_TEGNO As Integer = 10 '手形番号

    ''' <summary>
    ''' 部課テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytBuka
        ''' <summary>
        ''' Every gbyt enum except gbytYayoi starts with KAISYA_CD = 4. Each occurrence is its own
        ''' literal, so widening the company code means editing each enum.
        ''' </summary>
        KAISYA_CD = 4
        ''' <summary>
        ''' KAISYA_CD and BUKA_CD share the value 4, which VB permits. Because members share values,
        ''' ToString or Enum.GetName on a number may return any of the matching names. Read these
        ''' enums as width values, not as a way to name a field from a number.
        ''' </summary>
        BUKA_CD = 4
        JIGYOU_CD = 2
        BUKA_NM = 20
        BUKA_RM = 10
        ''' <summary>
        ''' The width 24 recurs for the YAYOI_* columns in gbytHin, gbytKoza, gbytSirsk and
        ''' gbytToksk, as separate literals.
        ''' </summary>
        YAYOI_BMN = 24
        BUGYO_BMN = 4
        DAIJIN_BMN = 4
    End Enum

    ''' <summary>
    ''' 部署テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytBusyo
        KAISYA_CD = 4
        ''' <summary>
        ''' Seven and sixty match BUSYO_CD and BUSYO_NM in gbytJyuHd, gbytMitHd and gbytUriHd.
        ''' </summary>
        BUSYO_CD = 7
        BUSYO_NM = 60
        BUSYO_KM = 60
    End Enum

    ''' <summary>
    ''' 直送先・生産取引先テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytChokuso
        KAISYA_CD = 4
        ''' <summary>
        ''' Fourteen is the common code width used here for partner, product, delivery, carrier and
        ''' assembly codes throughout the file.
        ''' </summary>
        SIRSK_CD = 14
        CHOKUSO_CD = 14
        CHOKUSO_KM = 100
        CHOKUSO_NM1 = 100
        CHOKUSO_NM2 = 100
        KEISYO_NM = 4
        CHOKUSO_RM = 20
        ''' <summary>
        ''' POST_NO is 8 in every enum that declares it.
        ''' </summary>
        POST_NO = 8
        ''' <summary>
        ''' The four 100-character address lines match the ADR1–ADR4 widths of the order, sales and
        ''' partner enums. gbytKaisya, gbytSoufu and gbytSouko use narrower widths instead.
        ''' </summary>
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        MAIL = 50
        URL = 50
        UNSOU_CD = 14
        JIGYOU_CD = 2
        BIKOU = 40
    End Enum

    ''' <summary>
    ''' 品テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytHin
        KAISYA_CD = 4
        ''' <summary>
        ''' HIN_CD = 14 here agrees with HIN_CD in every detail enum and in gbytYayoi.
        ''' </summary>
        HIN_CD = 14
        HIN_KM = 40
        HIN_NM = 40
        HIN_NM2 = 20
        HIN_RM = 20
        MEKAHIN = 15
        JIGYOU_CD = 2
        JAN_CD = 13
        SOUKO_CD = 4
        ''' <summary>
        ''' Each of the six category codes is 4 wide, which matches gbytHinBnr.HIN_BNR_CD. A change
        ''' to the category table width affects all six members.
        ''' </summary>
        HIN_BNR_CD1 = 4
        HIN_BNR_CD2 = 4
        HIN_BNR_CD3 = 4
        HIN_BNR_CD4 = 4
        HIN_BNR_CD5 = 4
        HIN_BNR_CD6 = 4
        TUKA_CD = 3
        BUGYO_KARI_KMK = 4
        BUGYO_KARI_HJO = 4
        YAYOI_KARI_KMK = 24
        YAYOI_KARI_HJO = 24
        DAIJIN_KARI_KMK = 4
        DAIJIN_KARI_HJO = 4
        ''' <summary>
        ''' All seven HIN_SYU_CD_* members are 3 wide, which matches gbytHinSyu.HIN_SYU_CD.
        ''' </summary>
        HIN_SYU_CD_HTU = 3
        HIN_SYU_CD_SIR = 3
        HIN_SYU_CD_JYU = 3
        HIN_SYU_CD_URI = 3
        HIN_SYU_CD_NSK = 3
        HIN_SYU_CD_HEN = 3
        HIN_SYU_CD_PRD = 3
        HIN_SYU_CD_AZK = 3
        ''' <summary>
        ''' The five HIN_KBN flags hold one character each. The same pattern appears as SIRSK_KBN1–5
        ''' and TOKSK_KBN1–5.
        ''' </summary>
        HIN_KBN1 = 1
        HIN_KBN2 = 1
        HIN_KBN3 = 1
        HIN_KBN4 = 1
        HIN_KBN5 = 1
        KAZEI_URICD = 3
        KAZEI_SIRCD = 3
        ''' <summary>
        ''' The four day columns use the same eight-character width as the *_YMD members elsewhere.
        ''' </summary>
        ENDS_DAY = 8
        ENDS_CASE_DAY = 8
        ENDU_DAY = 8
        ENDU_CASE_DAY = 8
        TANI_NM = 4
        TOKSK_CD = 14
        SIRSK_CD = 14
        JUR_TANI_NM = 4
        ''' <summary>
        ''' Remarks here are 200 wide, while BIKOU in the detail enums is 20 or 40. The same member
        ''' name therefore gives different sizes depending on which enum it is read from.
        ''' </summary>
        BIKOU = 200
        BIKOU2 = 200
        BIKOU3 = 200
        GAZO_PATH = 100
    End Enum

    ''' <summary>
    ''' 品分類テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytHinBnr
        KAISYA_CD = 4
        ''' <summary>
        ''' Four equals the HIN_BNR_CD1–6 widths in gbytHin.
        ''' </summary>
        HIN_BNR_CD = 4
        HIN_BNR_NM = 20
    End Enum

    ''' <summary>
    ''' 品種区分テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytHinSyu
        KAISYA_CD = 4
        ''' <summary>
        ''' DEN_BNR_CD = 1 matches GC_BYTE_DEN_BNR_CD and the same member in gbytSeiq, gbytSha,
        ''' gbytSirsha, gbytSoukoHin and gbytUrinyukn.
        ''' </summary>
        DEN_BNR_CD = 1
        HIN_SYU_CD = 3
        HIN_SYU_NM = 20
        HIN_SYU_RM = 4
    End Enum

    ''' <summary>
    ''' 発注明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytHtuBd
        KAISYA_CD = 4
        ''' <summary>
        ''' HTU_NO and JYU_NO are nine wide, which matches GC_DATA_NO_KETA_MAX. A nine-digit slip
        ''' number up to GC_DATA_NO_MAX therefore fits without truncation.
        ''' </summary>
        HTU_NO = 9
        JYU_NO = 9
        DENKU_CD = 3
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 20
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        NOUKI_YMD = 8
        BIKOU = 20
    End Enum

    ''' <summary>
    ''' 発注見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytHtuHd
        KAISYA_CD = 4
        HTU_NO = 9
        JYU_NO = 9
        TOKSK_CD = 14
        ''' <summary>
        ''' SETL_YMD, DEN_YMD and NOUKI_YMD share the eight-character date width.
        ''' </summary>
        SETL_YMD = 8
        DEN_YMD = 8
        NOUKI_YMD = 8
        TIKU_CD = 4
        SIRSK_CD = 14
        ''' <summary>
        ''' Supplier names here are 100 wide, the same as SIRSK_NM1 and SIRSK_NM2 in gbytSirsk.
        ''' </summary>
        SIRSK_NM1 = 100
        SIRSK_NM2 = 100
        GOTANTOU = 100
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        PROJ_CD = 7
        KENMEI = 40
        CHOKUSO_CD = 14
        CHOKUSO_NM1 = 100
        CHOKUSO_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        TUKA_CD = 3
        SHIP_VIA = 20
        MEMO = 200
        ''' <summary>
        ''' YAYOI_IMPORT_NO is 10 in each of gbytHtuHd, gbytJyuHd, gbytSirHd and gbytUriHd.
        ''' </summary>
        YAYOI_IMPORT_NO = 10
    End Enum

    ''' <summary>
    ''' 事業テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytJigyou
        KAISYA_CD = 4
        JIGYOU_CD = 2
        JIGYOU_NM = 20
        JIGYOU_RM = 10
        ''' <summary>
        ''' The five print-text members are all 50 wide.
        ''' </summary>
        PRINT_MOJI1 = 50
        PRINT_MOJI2 = 50
        PRINT_MOJI3 = 50
        PRINT_MOJI4 = 50
        PRINT_MOJI5 = 50
    End Enum

    ''' <summary>
    ''' 受注明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytJyuBd
        KAISYA_CD = 4
        JYU_NO = 9
        MIT_NO = 9
        DENKU_CD = 3
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 20
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        NOUKI_YMD = 8
        BIKOU = 20
        SIRSK_CD = 14
        HTU_NO = 9
    End Enum

    ''' <summary>
    ''' 受注見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytJyuHd
        KAISYA_CD = 4
        JYU_NO = 9
        MIT_NO = 9
        SETL_YMD = 8
        DEN_YMD = 8
        NOUKI_YMD = 8
        TIKU_CD = 4
        ''' <summary>
        ''' Sixty equals GC_BYTE_TOKSKTNO.
        ''' </summary>
        TOKSK_TNO = 60
        TOKSK_CD = 14
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        GOTANTOU = 100
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        PROJ_CD = 7
        KENMEI = 40
        NOUNYU_CD = 14
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        ''' <summary>
        ''' NOUNYU_GOTANTOU is 100 wide, as is GOTANTOU in this enum, and both equal
        ''' GC_BYTE_GOTANTO.
        ''' </summary>
        NOUNYU_GOTANTOU = 100
        BUSYO_CD = 7
        BUSYO_NM = 60
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        TUKA_CD = 3
        SHIP_VIA = 20
        ''' <summary>
        ''' VESSEL_NAME_TITLE and VESSEL_NAME are 20 wide here and in gbytMitHd and gbytUriHd.
        ''' </summary>
        VESSEL_NAME_TITLE = 20
        VESSEL_NAME = 20
        MEMO = 200
        YAYOI_IMPORT_NO = 10
    End Enum

    ''' <summary>
    ''' 会社テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytKaisya
        KAISYA_CD = 4
        KAISYA_KM = 40
        KAISYA_NM = 40
        KAISYA_RM = 10
        POST_NO = 8
        ''' <summary>
        ''' Address lines here are 30 wide, narrower than the 100 used by the partner tables.
        ''' Copying an address from a partner record into these fields can exceed this width.
        ''' </summary>
        ADR1 = 30
        ADR2 = 30
        ''' <summary>
        ''' Phone and fax are 14 wide here, against 20 in the partner enums and 15 in gbytSoufu and
        ''' gbytSouko.
        ''' </summary>
        TELNO = 14
        FAXNO = 14
        MAIL = 50
        URL = 50
        TAXINVOICE_NO = 20
        ''' <summary>
        ''' Seven equals gbytKoza.KOZA_CD and the KOZA_CD members of the payment, receipt and
        ''' partner enums.
        ''' </summary>
        KOZA_CD = 7
    End Enum

    ''' <summary>
    ''' 回収種別テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytKaisyu
        KAISYA_CD = 4
        KAISYU_CD = 4
        KAISYU_NM = 100
    End Enum


    ''' <summary>
    ''' 敬称テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytKeisyo
        KAISYA_CD = 4
        KEISYO_CD = 3
        KEISYO_NM = 4
    End Enum

    ''' <summary>
    ''' 権限テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytKengen
        KAISYA_CD = 4
        TAN_CD = 4
        ''' <summary>
        ''' Ten equals GC_BYTE_PGID.
        ''' </summary>
        PG_ID = 10
    End Enum

    ''' <summary>
    ''' 構成品明細の文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytKouseiBd
        KAISYA_CD = 4
        ''' <summary>
        ''' KANSEIHIN_CD and HIN_CD are both 14, so an assembly code and a component code have the
        ''' same width.
        ''' </summary>
        KANSEIHIN_CD = 14
        HIN_CD = 14
    End Enum

    ''' <summary>
    ''' 構成品見出しの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytKouseiHd
        KAISYA_CD = 4
        KANSEIHIN_CD = 14
    End Enum


    ''' <summary>
    ''' 口座テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytKoza
        KAISYA_CD = 4
        KOZA_CD = 7
        BANK_CD = 4
        SITEN_CD = 3
        ''' <summary>
        ''' KOZA_NO = 7 matches FB_KOZA_NO in gbytSirsk and JIDO_KOZA_NO in gbytToksk.
        ''' </summary>
        KOZA_NO = 7
        KOZA_NM = 30
        BANK_KM = 15
        SITEN_KM = 15
        KANAMEIGI = 20
        FB_IRAI_CD = 10
        ITAKU_CD = 10
        ITAKU_NM = 40
        HIKI_FILE_NM = 20
        YAYOI_HJO = 24
        BUGYO_HJO = 4
        DAIJIN_HJO = 4
    End Enum

    ''' <summary>
    ''' 見積明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytMitBd
        KAISYA_CD = 4
        MIT_NO = 9
        DENKU_CD = 3
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 20
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        NOUKI_YMD = 8
        SIRSK_CD = 14
        BIKOU = 20
    End Enum

    ''' <summary>
    ''' 見積見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytMitHd
        KAISYA_CD = 4
        MIT_NO = 9
        DEN_YMD = 8
        NOUKI_YMD = 8
        TOKSK_CD = 14
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        GOTANTOU = 100
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        KENMEI = 40
        NOUNYU_CD = 14
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        NOUNYU_GOTANTOU = 100
        BUSYO_CD = 7
        BUSYO_NM = 60
        JYU_KAKUDO = 4
        ''' <summary>
        ''' The four code/name pairs that follow are each 3 and 32 wide, which matches MITTEKI_CD
        ''' and MITTEKI_NM in gbytMitTekiyo.
        ''' </summary>
        NOUNYUKIGEN_CD = 3
        NOUNYUKIGEN_NM = 32
        NOUNYUBASYO_CD = 3
        NOUNYUBASYO_NM = 32
        TORIHIKI_CD = 3
        TORIHIKI_NM = 32
        YUKOKIGEN_CD = 3
        YUKOKIGEN_NM = 32
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        TUKA_CD = 3
        SHIP_VIA = 20
        VESSEL_NAME_TITLE = 20
        VESSEL_NAME = 20
        MEMO = 200
    End Enum

    ''' <summary>
    ''' 見積摘要テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytMitTekiyo
        KAISYA_CD = 4
        MITTEKI_CD = 3
        MITTEKI_NM = 32
    End Enum

    ''' <summary>
    ''' 納入先の文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytNounyu
        KAISYA_CD = 4
        TOKSK_CD = 14
        NOUNYU_CD = 14
        NOUNYU_KM = 100
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        KEISYO_NM = 4
        NOUNYU_RM = 20
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        MAIL = 50
        URL = 50
        GOTANTOU = 100
        UNSOU_CD = 14
        JIGYOU_CD = 2
        BIKOU = 40
    End Enum

    ''' <summary>
    ''' 入金明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytNyuknBd
        KAISYA_CD = 4
        DENKU_CD = 3
        KAZEI_CD = 3
        ''' <summary>
        ''' Ten equals GC_BYTE_TEGNO, and TEG_YMD below uses the eight-character date width.
        ''' </summary>
        TEG_NO = 10
        TEG_YMD = 8
        KOZA_CD = 7
        BIKOU = 20
    End Enum

    ''' <summary>
    ''' 入金見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytNyuknHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        TOKSK_CD = 14
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        SIME_YMD = 8
        KAISYU_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        TUKA_CD = 3
    End Enum

    ''' <summary>
    ''' 入出庫明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytNyusyuBd
        KAISYA_CD = 4
        DENKU_CD = 3
        SOUKO_CD = 4
        JYU_NO = 9
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 20
        HIN_SYU_CD = 3
        BIKOU = 40
        KAZEI_CD = 3
        TANI_NM = 4
    End Enum

    ''' <summary>
    ''' 入出庫見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytNyusyuHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        JYU_NO = 9
        DEN_YMD = 8
        DENKU_CD = 3
        NYUSOUKO_CD = 4
        SYUSOUKO_CD = 4
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        MEMO = 200
    End Enum

    ''' <summary>
    ''' 製品明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytPrdBd
        KAISYA_CD = 4
        DENKU_CD = 3
        JYU_NO = 9
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 20
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        BIKOU = 20
    End Enum

    ''' <summary>
    ''' 製品見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytPrdHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        JYU_NO = 9
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        KANSEIHIN_CD = 14
        SOUKO_CD = 4
        YOTEI_YMD = 8
        START_YMD = 8
        END_YMD = 8
        ''' <summary>
        ''' At 500, MEMO here is the widest member in the file. Other MEMO members are 200.
        ''' </summary>
        MEMO = 500
    End Enum

    ''' <summary>
    ''' 為替用レートテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytRate
        KAISYA_CD = 4
        TUKA_CD = 3
        ''' <summary>
        ''' YM is six characters, two fewer than the eight-character *_YMD members.
        ''' </summary>
        YM = 6
    End Enum

    ''' <summary>
    ''' 代表請求先の文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSeiq
        KAISYA_CD = 4
        TOKSK_CD = 14
        SEIQ_YMD = 8
        KAISYU_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

    ''' <summary>
    ''' 支払締め処理に使用するテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSha
        KAISYA_CD = 4
        SIRSK_CD = 14
        SIH_SIMYMD = 8
        KET_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

    ''' <summary>
    ''' 支払明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytShaBd
        KAISYA_CD = 4
        DENKU_CD = 3
        KAZEI_CD = 3
        TEG_NO = 10
        TEG_YMD = 8
        KOZA_CD = 7
        BIKOU = 20
    End Enum

    ''' <summary>
    ''' 支払見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytShaHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        SIRSK_CD = 14
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        SIME_YMD = 8
        KAISYU_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        TUKA_CD = 3
    End Enum

    ''' <summary>
    ''' 仕入明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSirBd
        KAISYA_CD = 4
        DENKU_CD = 3
        JYU_NO = 9
        HTU_NO = 9
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 20
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        BIKOU = 20
        KESI_YMD = 8
    End Enum

    ''' <summary>
    ''' 仕入見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSirHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        TIKU_CD = 4
        SIRSK_CD = 14
        SIRSK_NM1 = 100
        SIRSK_NM2 = 100
        GOTANTOU = 100
        JYU_NO = 9
        TOKSK_CD = 14
        HTU_NO = 9
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        PROJ_CD = 7
        KENMEI = 40
        CHOKUSO_CD = 14
        CHOKUSO_NM1 = 100
        CHOKUSO_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        SIME_YMD = 8
        KAISYU_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        TUKA_CD = 3
        SHIP_VIA = 20
        KESI_YMD = 8
        MEMO = 200
        YAYOI_IMPORT_NO = 10
    End Enum

    ''' <summary>
    ''' 代表仕入先の文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSirsha
        KAISYA_CD = 4
        SIRSK_CD = 14
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

    ''' <summary>
    ''' 仕入先テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSirsk
        KAISYA_CD = 4
        SIRSK_CD = 14
        SIRSK_KM = 100
        SIRSK_NM1 = 100
        SIRSK_NM2 = 100
        KEISYO_NM = 4
        SIRSK_RM = 20
        YAYOI_HJO = 24
        ''' <summary>
        ''' BUGYO_TORISK is 13 wide here and in gbytToksk.
        ''' </summary>
        BUGYO_TORISK = 13
        DAIJIN_HJO = 4
        TIKU_CD = 4
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        MAIL = 50
        URL = 50
        GOTANTOU = 100
        KAISYU_CD_TUDO = 4
        KAISYU_CD1 = 4
        KAISYU_CD2 = 4
        KAISYU_CD3 = 4
        CHUKET_MD = 4
        CHUKET_KAISYU_CD = 4
        HONKET_MD = 4
        HONKET_KAISYU_CD = 4
        SIRSK_KBN1 = 1
        SIRSK_KBN2 = 1
        SIRSK_KBN3 = 1
        SIRSK_KBN4 = 1
        SIRSK_KBN5 = 1
        JIGYOU_CD = 2
        EIG_TNT_CD = 4
        SIRSK_BNR_CD = 4
        SIHSK_CD = 14
        KOZA_CD = 7
        SOUSAI_TOKSK_CD = 14
        TUKA_CD = 3
        BIKOU = 200
        BIKOU2 = 200
        BIKOU3 = 200
        SHA_SIM_YMD = 8
        ''' <summary>
        ''' The FB_* bank and branch codes are 4 and 3 wide, which matches BANK_CD and SITEN_CD in
        ''' gbytKoza.
        ''' </summary>
        FB_BANK_CD = 4
        FB_BANK_NM = 30
        FB_BANK_KN = 15
        FB_SITEN_CD = 3
        FB_SITEN_NM = 30
        FB_SITEN_KN = 15
        FB_KOZA_NO = 7
        FB_KOZA_KN = 30
    End Enum


    ''' <summary>
    ''' 仕入先分類テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSirskBnr
        KAISYA_CD = 4
        SIRSK_BNR_CD = 4
        SIRSK_BNR_NM = 20
    End Enum

    ''' <summary>
    ''' 仕入先品価格テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSirskHinTnk
        KAISYA_CD = 4
        SIRSK_CD = 14
        HIN_CD = 14
    End Enum

    ''' <summary>
    ''' 仕入先・品出力品番対比テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSirskOuthinCd
        KAISYA_CD = 4
        SIRSK_CD = 14
        HIN_CD = 14
        OUTHIN_CD = 20
        HIN_NM = 40
        HIN_NM2 = 20
    End Enum

    ''' <summary>
    ''' 送付先テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSoufu
        KAISYA_CD = 4
        SOUFU_CD = 14
        SOUFU_KM = 30
        SOUFU_NM1 = 40
        SOUFU_NM2 = 40
        KEISYO_NM = 4
        SOUFU_RM = 20
        POST_NO = 8
        ADR1 = 40
        ADR2 = 40
        TELNO = 15
        FAXNO = 15
        MAIL = 50
        URL = 50
    End Enum

    ''' <summary>
    ''' 倉庫テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSouko
        KAISYA_CD = 4
        SOUKO_CD = 4
        SOUKO_KM = 30
        SOUKO_NM = 30
        SOUKO_RM = 10
        POST_NO = 8
        ADR1 = 40
        ADR2 = 40
        TELNO = 15
        FAXNO = 15
        SOUKO_BNR_CD = 4
        JIGYOU_CD = 2
        EIG_TNT_CD = 4
    End Enum

    ''' <summary>
    ''' 倉庫分類テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSoukoBnr
        KAISYA_CD = 4
        SOUKO_BNR_CD = 4
        SOUKO_BNR_NM = 10
    End Enum

    ''' <summary>
    ''' 倉庫品テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytSoukoHin
        KAISYA_CD = 4
        SOUKO_CD = 4
        HIN_CD = 14
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        INOUT_YMD = 8
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum

    ''' <summary>
    ''' 取・納品の個別売価相当テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTNHinSurTnk
        KAISYA_CD = 4
        TOKSK_CD = 14
        NOUNYU_CD = 14
        HIN_CD = 14
    End Enum

    ''' <summary>
    ''' 単位テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTani
        KAISYA_CD = 4
        TANI_CD = 3
        TANI_NM = 4
    End Enum

    ''' <summary>
    ''' 担当者テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTanto
        KAISYA_CD = 4
        TAN_CD = 4
        TAN_NM = 20
        TAN_RM = 10
        ALPHA_NM = 40
        GAZO_FILE_NM = 40
        BUKA_CD = 4
        PASS = 8
        MAIL = 50
        MAIL_ACCOUNT = 50
        MAIL_PASS = 100
    End Enum
    ''' <summary>
    ''' 摘要テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTekiyou
        KAISYA_CD = 4
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
    End Enum

    ''' <summary>
    ''' 地区テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTiku
        KAISYA_CD = 4
        TIKU_CD = 4
        TIKU_NM = 10
    End Enum

    ''' <summary>
    ''' 取引先テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytToksk
        KAISYA_CD = 4
        TOKSK_CD = 14
        TOKSK_KM = 100
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        KEISYO_NM = 4
        TOKSK_RM = 20
        YAYOI_HJO = 24
        BUGYO_TORISK = 13
        DAIJIN_HJO = 4
        TIKU_CD = 4
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        MAIL = 50
        URL = 50
        GOTANTOU = 100
        KAISYU_CD_TUDO = 4
        KAISYU_CD1 = 4
        KAISYU_CD2 = 4
        KAISYU_CD3 = 4
        CHUKET_MD = 4
        CHUKET_KAISYU_CD = 4
        HONKET_MD = 4
        HONKET_KAISYU_CD = 4
        UNSOU_CD = 14
        SOUFU_CD = 14
        TOKSK_KBN1 = 1
        TOKSK_KBN2 = 1
        TOKSK_KBN3 = 1
        TOKSK_KBN4 = 1
        TOKSK_KBN5 = 1
        JIGYOU_CD = 2
        EIG_TNT_CD = 4
        TOKSK_BNR_CD = 4
        SEIQ_CD = 14
        ''' <summary>
        ''' At 10 characters, NYUKIN_GRP_KBN is much wider than the single-character KBN flags above
        ''' it.
        ''' </summary>
        NYUKIN_GRP_KBN = 10
        KOZA_CD = 7
        SOUSAI_SIRSK_CD = 14
        ''' <summary>
        ''' IRAININ_NM is 48 wide, which matches no other name width in the file.
        ''' </summary>
        IRAININ_NM = 48
        JIDO_BANK_CD = 4
        JIDO_BANK_NM = 15
        JIDO_SITEN_CD = 3
        JIDO_SITEN_NM = 15
        JIDO_KOZA_NO = 7
        JIDO_MEIGI = 30
        YSN_T_DAY = 8
        YSN_R_DAY = 8
        TUKA_CD = 3
        BIKOU = 200
        BIKOU2 = 200
        BIKOU3 = 200
        SEIQ_SIM_YMD = 8
    End Enum

    ''' <summary>
    ''' 取引先分類テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTokskBnr
        KAISYA_CD = 4
        TOKSK_BNR_CD = 4
        TOKSK_BNR_NM = 20
    End Enum

    ''' <summary>
    ''' 取引先品別価格テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTokskHinTnk
        KAISYA_CD = 4
        TOKSK_CD = 14
        HIN_CD = 14
    End Enum

    ''' <summary>
    ''' 取引先・品出力品番対比テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTokskOuthinCd
        KAISYA_CD = 4
        TOKSK_CD = 14
        HIN_CD = 14
        OUTHIN_CD = 20
        HIN_NM = 40
        HIN_NM2 = 20
    End Enum

    ''' <summary>
    ''' 通貨テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytTuka
        KAISYA_CD = 4
        TUKA_CD = 3
        TUKA_NM = 10
        TUKA_KIGO = 4
    End Enum

    ''' <summary>
    ''' 運送会社テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytUnsou
        KAISYA_CD = 4
        UNSOU_CD = 14
        UNSOU_NM = 20
    End Enum

    ''' <summary>
    ''' 売上明細テーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytUriBd
        KAISYA_CD = 4
        DENKU_CD = 3
        JYU_NO = 9
        SOUKO_CD = 4
        HIN_CD = 14
        HIN_NM1 = 40
        KIKAKU = 20
        HIN_SYU_CD = 3
        KAZEI_CD = 3
        TANI_NM = 4
        NOUKI_YMD = 8
        BIKOU = 20
        SIRSK_CD = 14
        KESI_YMD = 8
    End Enum

    ''' <summary>
    ''' 売上見出しテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytUriHd
        KAISYA_CD = 4
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        HAIT_YMD = 8
        NOUKI_YMD = 8
        TIKU_CD = 4
        TOKSK_CD = 14
        TOKSK_NM1 = 100
        TOKSK_NM2 = 100
        UNSOU_CD = 14
        SOUFU_CD = 14
        GOTANTOU = 100
        JYU_NO = 9
        TOKSK_TNO = 60
        TAN_CD = 4
        BUKA_CD = 4
        JIGYOU_CD = 2
        PROJ_CD = 7
        KENMEI = 40
        NOUNYU_CD = 14
        NOUNYU_NM1 = 100
        NOUNYU_NM2 = 100
        POST_NO = 8
        ADR1 = 100
        ADR2 = 100
        ADR3 = 100
        ADR4 = 100
        TELNO = 20
        FAXNO = 20
        NOUNYU_GOTANTOU = 100
        BUSYO_CD = 7
        BUSYO_NM = 60
        SIME_YMD = 8
        KAISYU_YMD = 8
        TEKI_CD = 7
        TEKI_NM1 = 20
        TEKI_NM2 = 20
        TUKA_CD = 3
        SHIP_VIA = 20
        VESSEL_NAME_TITLE = 20
        VESSEL_NAME = 20
        MEMO = 200
        KESI_YMD = 8
        YAYOI_IMPORT_NO = 10
    End Enum

    ''' <summary>
    ''' 代表得意先（売上入金）のテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytUrinyukn
        KAISYA_CD = 4
        TOKSK_CD = 14
        SETL_YMD = 8
        MON_SIMYMD = 8
        DEN_YMD = 8
        JIGYOU_CD = 2
        DEN_BNR_CD = 1
        DENKU_CD = 3
    End Enum
    ''' <summary>
    ''' YAYOI用のテーブルの文字列サイズを格納した列挙体<br/>
    ''' </summary>
    Public Enum gbytYayoi
        ''' <summary>
        ''' gbytYayoi is the only gbyt enum without KAISYA_CD.
        ''' </summary>
        TOKSK_CD = 14
        SIRSK_CD = 14
        HIN_CD = 14
        ''' <summary>
        ''' These values stand apart from same-named members elsewhere. TAN_CD is 3 here but 4 in
        ''' gbytTanto, and NOUNYU_CD is 4 here but 14 in gbytNounyu.
        ''' </summary>
        TAN_CD = 3
        SOUKO_CD = 4
        NOUNYU_CD = 4
        YAYOI_CD = 20
        FUKUROU_CD = 20
    End Enum

    ''' <summary>
    ''' 赤黒転記区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmAkakuroTenkiKbn
        ''' <summary>
        ''' Nasi = 0 is the value an uninitialised variable of this enum holds. A fresh value
        ''' therefore reads as Nasi until set.
        ''' </summary>
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' 承認 / 申請 / 差戻フラグに使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmApprovalFl
        ''' <summary>
        ''' The values rise in declaration order. A numeric comparison such as &gt;= FirstApprove
        ''' therefore also takes in EndApprove.
        ''' </summary>
        Save = 0
        Request = 1
        Back = 2
        FirstApprove = 3
        EndApprove = 4
    End Enum
    ''' <summary>
    ''' 部課以棟取引先について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmBubyoIToriskKbn
        ''' <summary>
        ''' None = 0 is also the default of an unset variable of this type.
        ''' </summary>
        None = 0
        Toksk = 1
        Sirsk = 2
        JyuToksk = 3
    End Enum
    ''' <summary>
    ''' 前回仕入単価を何処から参照するか<br/>
    ''' </summary>
    Public Enum genmCalcLastSirTnk
        ''' <summary>
        ''' With only 0 and 1, an unset value selects InpTnk.
        ''' </summary>
        InpTnk = 0
        CalcTnk = 1
    End Enum
    ''' <summary>
    ''' 3段階チェックを使用する桁数に使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmCheck3Type
        ''' <summary>
        ''' Err has the highest value, so ordering the values ranks Nasi below Warning and Warning
        ''' below Err.
        ''' </summary>
        Nasi = 0
        Warning = 1
        Err = 2
    End Enum
    ''' <summary>
    ''' 注文請書印刷区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmChuPrnFL
        Nasi = 0
        Common = 1
    End Enum
    ''' <summary>
    ''' FB使用フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmFbFl
        Sinai = 0
        Suru = 1
    End Enum
    ''' <summary>
    ''' FB振込方法区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmFbFuriHouFl
        ''' <summary>
        ''' Densin = 0 is the default for an unset transfer method.
        ''' </summary>
        Densin = 0
        Bunsyo = 1
    End Enum
    ''' <summary>
    ''' FB入金処理区分の入金取込フォーマットの区分について：列挙体<br/>
    ''' </summary>
    Public Enum genmFbNyukinFormat
        nyusyu = 0
        nyufuri = 1
    End Enum
    ''' <summary>
    ''' FB入金処理区分の請求検索キーについて：列挙体<br/>
    ''' </summary>
    Public Enum genmFbNyukinSearch
        irainin = 0
        koza = 1
    End Enum
    ''' <summary>
    ''' FB他行手数料区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmFbTakoFl
        ''' <summary>
        ''' The three fee cases are numbered 0 to 2 in declaration order.
        ''' </summary>
        DokoDoten = 0
        DokoTaten = 1
        Tako = 2
    End Enum
    ''' <summary>
    ''' FB手数料負担区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmFbTesuryoFl
        Jido = 0
        Kotei = 1
    End Enum
    ''' <summary>
    ''' 符号係数として使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmFugoHenkan
        ''' <summary>
        ''' Minus = -1 lets the member act as a multiplier. For example, a quantity of 5 times
        ''' CInt(Minus) gives -5, times CInt(Plus) gives 5, and times CInt(Nasi) gives 0.
        ''' </summary>
        Nasi = 0
        Plus = 1
        Minus = -1
    End Enum
    ''' <summary>
    ''' 外国送状印刷を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmGaiJyuPrnFl
        Nasi = 0
        OrderConfirmation = 1
        ProformaInvoice = 2
    End Enum
    ''' <summary>
    ''' 国内外区分を表す；列挙体<br/>
    ''' </summary>
    Public Enum genmGaikokuFl
        ''' <summary>
        ''' Uti = 0 is the default for an unset domestic/foreign flag.
        ''' </summary>
        Uti = 0
        Soto = 1
    End Enum
    ''' <summary>
    ''' 現金掛け区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmGenKakeFl
        ''' <summary>
        ''' None = 0 is the default; Mae = 3 is the highest value.
        ''' </summary>
        None = 0
        Kake = 1
        Cash = 2
        Mae = 3
    End Enum
    ''' <summary>
    ''' 原価参照先について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmGenkaHou
        ''' <summary>
        ''' The values jump from 1 to 12. Members cannot be iterated by counting up from 0, and an
        ''' integer such as 2 maps to no member.
        ''' </summary>
        StandardCost = 0
        LastSir = 1
        SoukoMovingAvg = 12
    End Enum
    ''' <summary>
    ''' 業務区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmGyomuFl
        ''' <summary>
        ''' The numbering starts at 1. The default value 0 of an unset variable of this type names
        ''' no member.
        ''' </summary>
        Uri = 1
        Nyukn = 2
        Sir = 3
        Sha = 4
        Zaiko = 5
    End Enum
    ''' <summary>
    ''' 配分方法区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmHaibunHouFl
        Nasi = 0
        Over = 1
        Ritu = 2
    End Enum
    ''' <summary>
    ''' 品種別の番号を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmHinSyuBnr
        ''' <summary>
        ''' Sonota = 9 leaves 4 through 8 without members.
        ''' </summary>
        Zaiko = 1
        Hattyu = 2
        Seisan = 3
        Sonota = 9
    End Enum
    ''' <summary>
    ''' 品種使用有無について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmHinSyuSiyo
        SiyoOff = 0
        SiyoOn = 1
    End Enum
    ''' <summary>
    ''' 発注書の状態について参照する：列挙体<br/>
    ''' </summary>
    Public Enum genmHtuState
        ''' <summary>
        ''' Sittyu = 0 and Mitumori = 1 carry the same values as in genmMitState. Value 2 is Hattyu
        ''' here, while value 10 is KariMitumori in genmMitState.
        ''' </summary>
        Sittyu = 0
        Mitumori = 1
        Hattyu = 2
    End Enum
    ''' <summary>
    ''' 発生区分について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmHukbn
        ''' <summary>
        ''' Starts at 1, so the default 0 matches neither member.
        ''' </summary>
        Karibarai = 1
        Kariuke = 2
    End Enum
    ''' <summary>
    ''' 単価取得時に参照する取引先単表の単価を得るために作成した：列挙体<br/>
    ''' </summary>
    Public Enum genmInpTanKbn
        Master = 0
        Login = 1
    End Enum
    ''' <summary>
    ''' 受注－発注リレーションフラグ<br/>
    ''' </summary>
    Public Enum genmJyuRelayFl
        Nasi = 0
        Ari = 1
    End Enum
    ''' <summary>
    ''' 受注の状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmJyuSumiFl
        ''' <summary>
        ''' Taisyogai = 9 sits apart from 0 and 1, as it does in genmMitLossFl.
        ''' </summary>
        MitumoriZan = 0
        JyutyuZumi = 1
        Taisyogai = 9
    End Enum
    ''' <summary>
    ''' 会計ソフト区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmKaikeiSoft
        ''' <summary>
        ''' Bugyo_OFF and Bugyo_i are separate values, 2 and 3.
        ''' </summary>
        Nasi = 0
        Yayoi = 1
        Bugyo_OFF = 2
        Bugyo_i = 3
        Daijin = 4
    End Enum
    ''' <summary>
    ''' 回収種別の使用をみるために作成した：列挙体<br/>
    ''' </summary>
    Public Enum genmKaisyuSyuFl
        ''' <summary>
        ''' The kinds are numbered 1 to 5 after Nasi = 0.
        ''' </summary>
        Nasi = 0
        Furikomi = 1
        Genkin = 2
        Tegata = 3
        Kogitte = 4
        Koufuri = 5
    End Enum
    ''' <summary>
    ''' 換算率要否区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmKakerituYouhi
        NotNeed = 0
        Need = 1
    End Enum
    ''' <summary>
    ''' 加算＋／減算－を表す<br/>
    ''' </summary>
    Public Enum genmKasanFugo
        ''' <summary>
        ''' The values equal those of genmFugoHenkan. The two enums are distinct types, so moving a
        ''' value between them needs a conversion through Integer.
        ''' </summary>
        Nasi = 0
        Plus = 1
        Minus = -1
    End Enum
    ''' <summary>
    ''' 計上フラグの状態について使用する同時に計上済フラグとして使用するために作成した：列挙体<br/>
    ''' </summary>
    Public Enum genmKeijoFl
        ''' <summary>
        ''' Mi = 0 is the default, so an unset flag reads as not yet posted.
        ''' </summary>
        Mi = 0
        Sumi = 1
    End Enum
    ''' <summary>
    ''' 消込フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmKesiFl
        ''' <summary>
        ''' Itibu is 1 and All is 2 here, the reverse of genmNyuukaFl and genmSyukkaFl, where All =
        ''' 1 and Itibu = 2. The same number means different states across these enums.
        ''' </summary>
        Mi = 0
        Itibu = 1
        All = 2
    End Enum
    ''' <summary>
    ''' Two cases with values 0 and 1; Over is the default.
    ''' </summary>
    Public Enum genmKijynWake
        Over = 0
        Zengaku = 1
    End Enum
    ''' <summary>
    ''' 金額端数フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmKngHsuFl
        ''' <summary>
        ''' The two-step variants follow the rule ten plus the single-step value: Up (1) becomes
        ''' Up_2dan (11), and UpDown (2) becomes UpDown_2dan (12). Down has no two-step counterpart.
        ''' </summary>
        Down = 0
        Up = 1
        UpDown = 2
        Up_2dan = 11
        UpDown_2dan = 12
    End Enum
    ''' <summary>
    ''' 事業の初期値について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmKnskInitJigyou
        ''' <summary>
        ''' Nasi = 0 is the default.
        ''' </summary>
        Nasi = 0
        LoginJigyou = 1
    End Enum
    ''' <summary>
    ''' 仕入先直送先の初期値について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmKnskInitSirChokuso
        ''' <summary>
        ''' This enum and the next three use 0, 1 and 2 with TanJigyou = 1 throughout. They differ
        ''' only in the name of the value 2 member.
        ''' </summary>
        Nasi = 0
        TanJigyou = 1
        Sirsk = 2
    End Enum
    ''' <summary>
    ''' 仕入品の初期値について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmKnskInitSirHin
        Nasi = 0
        TanJigyou = 1
        Sirsk = 2
    End Enum
    ''' <summary>
    ''' 売上入金 得意先・品の初期値について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmKnskInitUriHin
        Nasi = 0
        TanJigyou = 1
        Toksk = 2
    End Enum
    ''' <summary>
    ''' 得意先納入先の初期値について：列挙体<br/>
    ''' </summary>
    Public Enum genmKnskInitUriNounyu
        Nasi = 0
        TanJigyou = 1
        Toksk = 2
    End Enum
    ''' <summary>
    ''' 構成品フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmKouseiFl
        ''' <summary>
        ''' KanseiHin = 1 and SetHin = 2 are distinct kinds, with Nasi = 0 as the default.
        ''' </summary>
        Nasi = 0
        KanseiHin = 1
        SetHin = 2
    End Enum
    ''' <summary>
    ''' 口座種別を使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmKozaSyu
        ''' <summary>
        ''' There is no zero member, so an unset value is neither Futu nor Toza.
        ''' </summary>
        Futu = 1
        Toza = 2
    End Enum
    ''' <summary>
    ''' 許可区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmKyokaKbn
        Nasi = 0
        Ari = 1
    End Enum
    ''' <summary>
    ''' ログ区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmLogKbn
        ''' <summary>
        ''' The values are 1, 3 and 4. A value of 2 names no member, and the set cannot be walked by
        ''' counting.
        ''' </summary>
        Insert = 1
        Update = 3
        Delete = 4
    End Enum
    ''' <summary>
    ''' メール区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmMailKbn
        Syanai = 0
        Toksk = 1
        Sirsk = 2
    End Enum
    ''' <summary>
    ''' 未払オプションを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmMiharaiOption
        Nasi = 0
        Ari = 1
    End Enum
    ''' <summary>
    ''' 見積失注フラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmMitLossFl
        ''' <summary>
        ''' Taisyogai = 9 matches its value in genmJyuSumiFl.
        ''' </summary>
        NotSittyu = 0
        Sittyu = 1
        Taisyogai = 9
    End Enum
    ''' <summary>
    ''' 見積書印刷フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmMitPrnFl
        ''' <summary>
        ''' Common_Nuki = 2 is the third print choice.
        ''' </summary>
        Nasi = 0
        Common = 1
        Common_Nuki = 2
    End Enum
    ''' <summary>
    ''' 見積書の状態について参照する：列挙体<br/>
    ''' </summary>
    Public Enum genmMitState
        ''' <summary>
        ''' The members are declared in the order 10, 1, 0, and declaration order does not set their
        ''' values. The default 0 of an unset variable is Sittyu.
        ''' </summary>
        KariMitumori = 10
        Mitumori = 1
        Sittyu = 0
    End Enum
    ''' <summary>
    ''' モバイル出荷オプションを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmMobileSyukkaOption
        Nasi = 0
        Ari = 1
    End Enum
    ''' <summary>
    ''' 納品書印刷フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmNhnPrnFl
        Nasi = 0
        Common = 1
        WithSeq = 2
    End Enum
    ''' <summary>
    ''' The values are 0 and 2, so an integer 1 names no member.
    ''' </summary>
    Public Enum genmNyuImportFl
        none = 0
        fb_import = 2
    End Enum
    ''' <summary>
    ''' 入出荷伝票種別を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmNyuShaDenSyuFl
        Normal = 0
        Maeuke = 1
        MaeFuri = 2
    End Enum
    ''' <summary>
    ''' 入荷フラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmNyuukaFl
        ''' <summary>
        ''' All = 1 and Itibu = 2, the same numbering as genmSyukkaFl.
        ''' </summary>
        Mi = 0
        All = 1
        Itibu = 2
    End Enum
    ''' <summary>
    ''' 親子区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmOyaFl
        ''' <summary>
        ''' Ko = 0, so an unset flag reads as child.
        ''' </summary>
        Ko = 0
        Oya = 1
    End Enum
    ''' <summary>
    ''' 制作指示の状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmPrdState
        ''' <summary>
        ''' The states rise from Mi to Finish, so their numeric order follows the declared sequence.
        ''' </summary>
        Mi = 0
        Start = 1
        Finish = 2
    End Enum
    ''' <summary>
    ''' 履歴区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmRirekiKbn
        ''' <summary>
        ''' No = 0 is the default.
        ''' </summary>
        No = 0
        Yes = 1
    End Enum
    ''' <summary>
    ''' 採番方法を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmSaibanHou
        ''' <summary>
        ''' There is no zero member; the default 0 matches no numbering method.
        ''' </summary>
        Nyuryoku = 1
        Tuki = 2
        Nen = 3
        EikyuRenban = 4
    End Enum
    ''' <summary>
    ''' 請求フラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmSeiqFl
        Mi = 0
        Sumi = 1
    End Enum
    ''' <summary>
    ''' 責印刷フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmSekPrnFl
        Nasi = 0
        Common = 1
    End Enum
    ''' <summary>
    ''' 支払済フラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmShaFl
        Mi = 0
        Sumi = 1
    End Enum
    ''' <summary>
    ''' 締処理の形態を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmSimeType
        ''' <summary>
        ''' Tuki = 0 is the default closing form.
        ''' </summary>
        Tuki = 0
        Syu = 1
        Tudo = 2
    End Enum
    ''' <summary>
    ''' Two cases, with NoUse = 0 as the default.
    ''' </summary>
    Public Enum genmSirhinTankaKbn
        NoUse = 0
        SirHin = 1
    End Enum

    ''' <summary>
    ''' 仕入先種別を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmSirskSyubetu
        Common = 0
        Jisya = 1
    End Enum
    ''' <summary>
    ''' Value 0 is HyojunUri here and in genmTokskTkaSyurui. Value 1, however, is HyojunSir here but
    ''' UriTka1 there.
    ''' </summary>
    Public Enum genmSirskTkaSyurui
        HyojunUri = 0
        HyojunSir = 1
        HyojunGenka = 2
    End Enum
    ''' <summary>
    ''' 仕分け部門について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmSiwakeBmn
        Nasi = 0
        Ari = 1
    End Enum
    ''' <summary>
    ''' 仕分種別を表す：列挙体
    ''' </summary>
    Public Enum genmSiwakeFl
        ''' <summary>
        ''' なし：0
        ''' </summary>
        Nasi = 0
        ''' <summary>
        ''' あり：1
        ''' </summary>
        Ari = 1
    End Enum
    ''' <summary>
    ''' This enum shares 0 and 1 with genmHinSyuSiyo and adds SiyoTeisi = 2. A value of 2 converted
    ''' to genmHinSyuSiyo names no member.
    ''' </summary>
    Public Enum genmSiyoKbn
        SiyoOff = 0
        SiyoOn = 1
        SiyoTeisi = 2
    End Enum
    ''' <summary>
    ''' 倉庫区分を表す列挙体<br/>
    ''' </summary>
    Public Enum genmSoukoKbn
        ''' <summary>
        ''' ZaikoNotNeed = 0 is the default for an unset warehouse kind.
        ''' </summary>
        ZaikoNotNeed = 0
        Jisya = 1
        Azuke = 2
    End Enum
    ''' <summary>
    ''' 承認オプションを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmSyouninOption
        Nasi = 0
        Ari = 1
    End Enum
    ''' <summary>
    ''' 出荷検品完了フラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmSyukaKennpinnFl
        ''' <summary>
        ''' Mi = 0 is the default.
        ''' </summary>
        Mi = 0
        Sumi = 1
    End Enum
    ''' <summary>
    ''' 出荷フラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmSyukkaFl
        Mi = 0
        All = 1
        Itibu = 2
    End Enum
    ''' <summary>
    ''' The members and values are the same as genmGenkaHou, including the jump to 12. As separate
    ''' types, however, the two need an Integer conversion to compare.
    ''' </summary>
    Public Enum genmTanaHou
        StandardCost = 0
        LastSir = 1
        SoukoMovingAvg = 12
    End Enum
    ''' <summary>
    ''' 棚卸数量区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmTanaSurKbn
        ''' <summary>
        ''' Nasi = 0, then three measures numbered 1 to 3.
        ''' </summary>
        Nasi = 0
        Sur = 1
        Jur = 2
        Nagasa = 3
    End Enum
    ''' <summary>
    ''' 単価種別フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmTankaFl
        ''' <summary>
        ''' parSur = 0 is the default unit-price basis.
        ''' </summary>
        parSur = 0
        parCase = 1
    End Enum
    ''' <summary>
    ''' 単価アップデートフラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmTankaUpdFl
        Nasi = 0
        Kousin = 1
    End Enum
    ''' <summary>
    ''' 共通の登録呼び出しテーブルの番号：列挙体<br/>
    ''' </summary>
    Public Enum genmTargetFl
        ''' <summary>
        ''' The values run without gaps from 0 to 5, so a loop over 0 through 5 reaches each target
        ''' once.
        ''' </summary>
        Toksk = 0
        Sirsk = 1
        Tan = 2
        Hin = 3
        Souko = 4
        Nounyu = 5
    End Enum
    ''' <summary>
    ''' The values 0 to 2 match Down, Up and UpDown in genmKngHsuFl. This enum has no two-step
    ''' members.
    ''' </summary>
    Public Enum genmTaxHsuFl
        Down = 0
        Up = 1
        UpDown = 2
    End Enum
    ''' <summary>
    ''' Value 1 is DenSoto here but DenpyoUti in genmZeiKeisan, and value 2 is DenUti here but
    ''' DenpyoSoto there. Values 3 and 9 agree between the two.
    ''' </summary>
    Public Enum genmTaxProcFl
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        DenMeisaiSoto = 3
        Nasi = 9
    End Enum
    ''' <summary>
    ''' 転送フラグの状態について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmTensoFl
        ''' <summary>
        ''' Henko = 2 is a third state beyond Mi and Sumi.
        ''' </summary>
        Mi = 0
        Sumi = 1
        Henko = 2
    End Enum
    ''' <summary>
    ''' 手数料フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmTesuuryoFl
        Touhou = 0
        Senpou = 1
    End Enum
    ''' <summary>
    ''' TokNouHin = 2 adds a case beyond TokHin = 1, with NoUse = 0 as the default.
    ''' </summary>
    Public Enum genmTokhinTankaKbn
        NoUse = 0
        TokHin = 1
        TokNouHin = 2
    End Enum
    ''' <summary>
    ''' 取引先種別を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmTokskSyubetu
        Common = 0
        Jisya = 1
    End Enum
    ''' <summary>
    ''' 取引先単価種類を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmTokskTkaSyurui
        ''' <summary>
        ''' The values run from 0 to 4 without gaps, and each UriTkaN member equals N.
        ''' </summary>
        HyojunUri = 0
        UriTka1 = 1
        UriTka2 = 2
        UriTka3 = 3
        UriTka4 = 4
    End Enum
    ''' <summary>
    ''' 内訳フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmUtiwakeFl
        ''' <summary>
        ''' Both equals Kasi Or Kari: 1 Or 2 = 3. Testing (value And Kasi) &lt;&gt; 0 is therefore
        ''' true for both Kasi and Both.
        ''' </summary>
        Nasi = 0
        Kasi = 1
        Kari = 2
        Both = 3
    End Enum
    ''' <summary>
    ''' 予定数量要否区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmYoteiSurYouhi
        NotNeed = 0
        Need = 1
    End Enum
    ''' <summary>
    ''' 有効在庫区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmYukoZaikoKbn
        No = 0
        Yes = 1
    End Enum
    ''' <summary>
    ''' 在庫基準日を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmZaikoKjn
        DenYmd = 0
        HaitYmd = 1
    End Enum
    ''' <summary>
    ''' 在庫要否区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmZaikoYouhi
        NotNeed = 0
        Need = 1
    End Enum
    ''' <summary>
    ''' 税計算を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmZeiKeisan
        ''' <summary>
        ''' Nasi = 9 leaves 4 through 8 unused. See genmTaxProcFl for the value 1/2 naming mismatch.
        ''' </summary>
        Ikkatu = 0
        DenpyoUti = 1
        DenpyoSoto = 2
        DenMeisaiSoto = 3
        Nasi = 9
    End Enum
    ''' <summary>
    ''' 税率区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmZeiRitKbn
        Common = 0
        Keigen = 1
    End Enum
    ''' <summary>
    ''' 税算出区分を表す：列挙体<br/>
    ''' </summary>
    Public Enum genmZeiSansyutu
        ''' <summary>
        ''' Denpyo = 0 is the default.
        ''' </summary>
        Denpyo = 0
        Gyou = 1
    End Enum
    ''' <summary>
    ''' 税分について使用する：列挙体<br/>
    ''' </summary>
    Public Enum genmZeibun
        ''' <summary>
        ''' The values are 1 to 4 and 9, with no zero member.
        ''' </summary>
        Uri = 1
        Sir = 2
        YukaSyoken = 3
        Kasidaore = 4
        Sonota = 9
    End Enum
    ''' <summary>
    ''' 伝票種別フラグを表す：列挙体<br/>
    ''' </summary>
    Public Enum genmZeidenFl
        ''' <summary>
        ''' NrmLine = 0 is the default, so an unset row reads as a normal line.
        ''' </summary>
        NrmLine = 0
        ZeiLine = 1
    End Enum
End Module
