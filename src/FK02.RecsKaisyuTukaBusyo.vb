' Defines the record structures that carry customer, supplier, delivery, direct-shipment, carrier,
' sending-destination and item data for this module. It also has four lookups, for collection
' method, currency, department and estimate remark, that share one flow. Each lookup trims its
' code, clears a module-level result record and builds a company-scoped SQL string. In list mode
' it stores the mode, the SQL and the initial code in module variables, opens a modal picker and
' reports 0 or 100 from gblnFK02_Select. In direct mode it runs the query through
' gcnnMain.ExecuteAdapter and copies the first row into the result record.
Option Strict On
Option Explicit On

Imports FKCOM

Partial Public Module FK02

#Region "定数定義"
    '----------------
    '----------------
#End Region

#Region "変数定義"
    '-------------------------------
    '   外部出力データ型及び外部出力変数
    '-------------------------------

    'FRM_FK02_002(その他マスタ表示) 取引先区分設定用(共通)
    'スプレッドにデータを設定中かどうか
    '-------------------------------

    'FRM_FK02_002(その他マスタ表示)に渡す初期値

#End Region
    ''' <summary>
    ''' Customer record: names, billing-destination data, a closing type with up to three
    ''' closing-day and collection-code pairs, interim and final-month collection codes, budget and
    ''' rate figures, and an offset supplier code.
    ''' </summary>
    Public Structure gtypToksk_Rec
        Public TOKSK_CD As String             '取引先コード
        Public TOKSK_NM1 As String             '取引先名１
        Public TOKSK_NM2 As String             '取引先名２
        Public TOKSK_RM As String             '取引先略名
        Public JIGYOU_CD As String             '事業コード
        Public EIG_TNT_CD As String             '営業担当コード
        Public TOKSK_SYUBETU As String             '取引先種別
        Public SEQSK_CD As String             '請求先コード
        Public SEQSK_NM1 As String             '請求先名１
        Public SEQSK_NM2 As String             '請求先名２
        Public SEQSK_RM As String             '請求先略名
        Public SIME_TYPE As FKDef.genmSimeType     '締種別
        Public KAISYU_CD_TUDO As String             '回収方法コード（通貨）
        ''' <summary>
        ''' Each closing day is paired with the collection code that follows it (1 with 1, 2 with 2,
        ''' 3 with 3); Initialize sets all three days to 0 and all three codes to empty.
        ''' </summary>
        Public SIME_YMD1 As Integer            '締日１
        Public KAISYU_CD1 As String             '回収方法コード１
        Public SIME_YMD2 As Integer            '締日２
        Public KAISYU_CD2 As String             '回収方法コード２
        Public SIME_YMD3 As Integer            '締日３
        Public KAISYU_CD3 As String             '回収方法コード３
        Public CHUKET_MD As String             '中間月度
        Public CHUKET_KAISYU_CD As String             '回収方法コード（中間月度）
        Public HONKET_MD As String             '本決算月度
        Public HONKET_KAISYU_CD As String             '回収方法コード(本決算月度)
        Public YAYOI_HJO As String             '変換後勘定科目
        Public BUGYO_TORISK As String             '部署コード(取引先)
        Public BUGYO_HJO As String             '補助科目(部署)
        Public DAIJIN_HJO As String             '代行部課科目
        Public YSN_T_DAY As String             '予算等情報 銀行予定日(月)
        Public YSN_T_GAK As Decimal          '予算等情報 銀行予定額
        Public YSN_R_DAY As String             '予算等情報 レート適用日付(月)
        Public YSN_R_GAK As Decimal          '予算等情報 レート
        Public SOUSAI_SIRSK_CD As String             '相殺用仕入先コード
        Public SOUSAI_SIRSK_RM As String             '相殺用仕入先名(略称)
        ''' <summary>
        ''' The foreign flag is held as two Integer fields, one for the chosen value and one for the
        ''' lock state; both start at 0.
        ''' </summary>
        Public GAIKOKU_FL_CheckOn As Integer            '外国ＦＬ（指定）
        Public GAIKOKU_FL_LockOn As Integer            '外国ＦＬ（ロック）
        ''' <summary>
        ''' Resets every field so a reused record carries nothing from its last use. Strings become
        ''' empty rather than the Nothing a fresh structure holds, and the Decimal amounts become 0.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            JIGYOU_CD = ""
            EIG_TNT_CD = ""
            TOKSK_SYUBETU = ""
            SEQSK_CD = ""
            SEQSK_NM1 = ""
            SEQSK_NM2 = ""
            SEQSK_RM = ""

            ' SIME_TYPE is the only field in this structure reset to a named enum member instead
            ' of an empty string or zero.
            SIME_TYPE = FKDef.genmSimeType.Tuki
            KAISYU_CD_TUDO = ""
            SIME_YMD1 = 0
            KAISYU_CD1 = ""
            SIME_YMD2 = 0
            KAISYU_CD2 = ""
            SIME_YMD3 = 0
            KAISYU_CD3 = ""
            CHUKET_MD = ""
            CHUKET_KAISYU_CD = ""
            HONKET_MD = ""
            HONKET_KAISYU_CD = ""
            YAYOI_HJO = ""
            BUGYO_TORISK = ""
            BUGYO_HJO = ""
            DAIJIN_HJO = ""
            YSN_T_DAY = ""
            YSN_T_GAK = 0
            YSN_R_DAY = ""
            YSN_R_GAK = 0
            SOUSAI_SIRSK_CD = ""
            SOUSAI_SIRSK_RM = ""
            GAIKOKU_FL_CheckOn = 0 '外国ＦＬ（指定）
            GAIKOKU_FL_LockOn = 0 '外国ＦＬ（ロック表示対象）

        End Sub
    End Structure

    ''' <summary>
    ''' Supplier record. It uses the same closing-day and collection-code layout as the customer
    ''' record, with a payee block in place of the billing block. It adds tax handling, a bill site,
    ''' an account code, the FB bank-transfer details and a use category.
    ''' </summary>
    Public Structure gtypSirsk_Rec
        Public SIRSK_CD As String             '仕入先コード
        Public SIRSK_NM1 As String             '仕入先名１
        Public SIRSK_NM2 As String             '仕入先名２
        Public SIRSK_RM As String             '仕入先略名
        Public JIGYOU_CD As String                '事業コード
        Public EIG_TNT_CD As String                '営業担当コード
        Public SIRSK_SYUBETU As String                '仕入先種別
        Public SIHSK_CD As String             '仕払先コード
        Public SIHSK_NM1 As String             '仕払先名１
        Public SIHSK_NM2 As String             '仕払先名２
        Public SIHSK_RM As String             '仕払先略名
        Public SIME_TYPE As FKDef.genmSimeType     '締種別
        Public KAISYU_CD_TUDO As String            '回収方法コード（通貨）
        Public SIME_YMD1 As Integer               '締日１
        Public KAISYU_CD1 As String                '回収方法コード１
        Public SIME_YMD2 As Integer               '締日２
        Public KAISYU_CD2 As String                '回収方法コード２
        Public SIME_YMD3 As Integer               '締日３
        Public KAISYU_CD3 As String                '回収方法コード３
        Public YAYOI_HJO As String                '変換後勘定科目
        Public BUGYO_TORISK As String                '部署コード(取引先)
        Public BUGYO_HJO As String                '補助科目(部署)
        Public DAIJIN_HJO As String               '代行部課科目
        Public SOUSAI_TOKSK_CD As String          '相殺用取引先コード
        Public SOUSAI_TOKSK_RM As String          '相殺用取引先名(略称)
        Public GAIKOKU_FL_CheckOn As Integer            '外国ＦＬ（指定）
        Public GAIKOKU_FL_LockOn As Integer             '外国ＦＬ（ロック表示対象）
        ''' <summary>
        ''' The tax, fee and FB fields are typed as FKDef enums, so only members of those enums can
        ''' be stored under Option Strict.
        ''' </summary>
        Public TAX_PROC_FL As FKDef.genmTaxProcFl    '課税仕入／売上セットID
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl      '課税端数処理区分
        Public TEGATA_SITE As Integer
        Public KOZA_CD As String
        Public TESUURYO_FL As FKDef.genmTesuuryoFl     '手数料負担FL
        Public FB_FL As FKDef.genmFbFl           'FBFL
        Public FB_BANK_CD As String                'FB銀行コード
        Public FB_BANK_NM As String                'FB銀行名
        Public FB_BANK_KN As String                'FB銀行名カナ
        Public FB_SITEN_CD As String               'FB支店コード
        Public FB_SITEN_NM As String               'FB支店名
        Public FB_SITEN_KN As String               'FB支店名カナ
        Public FB_KOZA_NO As String                'FB口座番号
        ''' <summary>
        ''' The FB fields from the bank code through the transfer method describe one transfer
        ''' account. They are cleared together in Initialize.
        ''' </summary>
        Public FB_KOZA_SYU As FKDef.genmKozaSyu       'FB口座種別（当座,普通）
        Public FB_KOZA_KN As String                'FB口座番号（カナ）
        Public FB_TAKO_FL As FKDef.genmFbTakoFl     '他行区分（自行扱い,他行扱い）
        Public FB_TESURYO_FL As FKDef.genmFbTesuryoFl '手数料区分（自動,自行負担,相手先負担）
        Public FB_TESURYO As Decimal             '手数料（相手先負担入力値）
        Public FB_FURI_HOU_FL As FKDef.genmFbFuriHouFl  '振込方法（電信扱,文書扱）
        Public SIYO_KBN As FKDef.genmSiyoKbn     '使用区分
        ''' <summary>
        ''' Clears the record and sets each enum field to an explicitly named member. Without this
        ''' call, a new structure would hold whichever member has the value 0.
        ''' </summary>
        Public Sub Initialize()
            SIRSK_CD = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SIRSK_RM = ""
            JIGYOU_CD = ""
            EIG_TNT_CD = ""
            SIRSK_SYUBETU = ""
            SIHSK_CD = ""
            SIHSK_NM1 = ""
            SIHSK_NM2 = ""
            SIHSK_RM = ""
            '
            SIME_TYPE = FKDef.genmSimeType.Tuki
            KAISYU_CD_TUDO = ""
            SIME_YMD1 = 0
            KAISYU_CD1 = ""
            SIME_YMD2 = 0
            KAISYU_CD2 = ""
            SIME_YMD3 = 0
            KAISYU_CD3 = ""
            '
            YAYOI_HJO = ""
            BUGYO_TORISK = ""
            BUGYO_HJO = ""
            DAIJIN_HJO = ""
            '
            SOUSAI_TOKSK_CD = ""
            SOUSAI_TOKSK_RM = ""

            GAIKOKU_FL_CheckOn = 0 '外国ＦＬ（指定）
            GAIKOKU_FL_LockOn = 0 '外国ＦＬ（ロック表示欄対象）

            ' The tax set, rounding and fee-bearer defaults apply to any supplier record cleared
            ' here before its real values are loaded.
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto   '課税仕入／売上セットID
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down      '課税端数処理区分
            TEGATA_SITE = 0
            KOZA_CD = ""
            TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou '手数料負担区分
            ' FB_FL starts at Sinai while all bank, branch and account text fields start empty, so
            ' a cleared record has FB handling off and no account data.
            FB_FL = FKDef.genmFbFl.Sinai           'FB扱いFL
            FB_BANK_CD = ""
            FB_BANK_NM = ""
            FB_BANK_KN = ""
            FB_SITEN_CD = ""
            FB_SITEN_NM = ""
            FB_SITEN_KN = ""
            FB_KOZA_NO = ""
            FB_KOZA_SYU = FKDef.genmKozaSyu.Toza
            FB_KOZA_KN = ""
            FB_TAKO_FL = FKDef.genmFbTakoFl.Tako
            FB_TESURYO_FL = FKDef.genmFbTesuryoFl.Jido
            FB_TESURYO = 0
            FB_FURI_HOU_FL = FKDef.genmFbFuriHouFl.Densin
            '
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            '
        End Sub
    End Structure

    ''' <summary>
    ''' Delivery-destination record. It stores the owning customer code next to the delivery code,
    ''' plus names, postal code, four address lines, phone, fax, business code, contact and use
    ''' category.
    ''' </summary>
    Public Structure gtypNounyu_Rec
        Public TOKSK_CD As String       '取引先コード
        Public NOUNYU_CD As String       '納入先コード
        Public NOUNYU_NM1 As String       '納入先名１
        Public NOUNYU_NM2 As String       '納入先名2
        Public NOUNYU_RM As String       '納入先略名
        Public POST_NO As String       '郵便番号
        Public ADR1 As String       '住所１
        Public ADR2 As String       '住所2
        Public ADR3 As String       '住所3
        Public ADR4 As String       '住所4
        Public TELNO As String       '電話番号
        Public FAXNO As String       'ＦＡＸ番号
        Public JIGYOU_CD As String       '事業コード
        Public GOTANTOU As String       '御担当
        Public SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>
        ''' Empties every text field and sets the use category to SiyoOn, the same default the
        ''' supplier and direct-shipment records use.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            NOUNYU_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""
            TELNO = ""
            FAXNO = ""
            JIGYOU_CD = ""
            GOTANTOU = ""
            '
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub
    End Structure

    ''' <summary>
    ''' Direct-shipment record, laid out like the delivery record but tied to a supplier code
    ''' instead of a customer code and without the contact field.
    ''' </summary>
    Public Structure gtypChokuso_Rec
        Public SIRSK_CD As String       '仕入先直送コード
        Public CHOKUSO_CD As String       '直送先コード
        Public CHOKUSO_NM1 As String       '直送先名１
        Public CHOKUSO_NM2 As String       '直送先名2
        Public CHOKUSO_RM As String       '直送先略名
        Public POST_NO As String       '郵便番号
        Public ADR1 As String       '住所１
        Public ADR2 As String       '住所2
        Public ADR3 As String       '住所3
        Public ADR4 As String       '住所4
        Public TELNO As String       '電話番号
        Public FAXNO As String       'ＦＡＸ番号
        Public JIGYOU_CD As String       '事業コード
        Public SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>
        ''' Clears the direct-shipment record the same way the delivery record is cleared, with
        ''' SIYO_KBN set to SiyoOn.
        ''' </summary>
        Public Sub Initialize()
            SIRSK_CD = ""
            CHOKUSO_CD = ""
            CHOKUSO_NM1 = ""
            CHOKUSO_NM2 = ""
            CHOKUSO_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""
            TELNO = ""
            FAXNO = ""
            JIGYOU_CD = ""
            '
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub
    End Structure

    ''' <summary>
    ''' Carrier record with only a code and a name; Initialize empties both.
    ''' </summary>
    Public Structure gtypUnsou_Rec
        Public UNSOU_CD As String       '運送業者コード
        Public UNSOU_NM As String       '運送業者名
        Public Sub Initialize()
            UNSOU_CD = ""
            UNSOU_NM = ""
        End Sub
    End Structure

    '-------------------------------
    '   外部共有変数データ型 FK02 Start
    '-------------------------------

    Public Structure gtypSoufu_Rec  '送付先マスタ
        Public SOUFU_CD As String 'コード
        Public SOUFU_NM1 As String '送付先名
        Public SOUFU_NM2 As String '送付先名２
        Public SOUFU_RM As String '送付先略名
        Public POST_NO As String  '郵便番号
        Public ADR1 As String '住所１
        Public ADR2 As String '住所２
        Public TELNO As String '電話番号

        ''' <summary>
        ''' Empties all eight text fields. The sending-destination record has no enum or numeric
        ''' members to default.
        ''' </summary>
        Public Sub Initialize()

            SOUFU_CD = ""
            SOUFU_NM1 = ""
            SOUFU_NM2 = ""
            SOUFU_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""

        End Sub
    End Structure

    '-------------------------------
    '   外部共有変数データ型 FK02 End
    '-------------------------------

    Partial Public Structure gtypHin_Rec
        ''' <summary>
        ''' Item record holding codes, six name codes, currency, tax and ledger account settings,
        ''' product-type codes per transaction kind, and standard, average and per-unit prices. It
        ''' also holds default customer and supplier, ordering lot and lead time, and fields used by
        ''' the item-composition registration.
        ''' </summary>
        Public HIN_CD As String                          '品目コード
        Public HIN_KM As String                          '品目コード_表示
        Public HIN_NM As String                          '品目名
        Public HIN_RM As String                          '品目略名
        Public HIN_NM2 As String                         '品目名２
        Public MEKAHIN As String                         '品目名（メーカー品名）
        Public JIGYOU_CD As String                       '事業コード
        Public JAN_Cd As String                          'ＪＡＮコード
        Public SOUKO_CD As String                        '倉庫コード
        Public LOT_FL As FKDef.genmLogKbn                '在庫管理区分
        Public HIN_BNR_CD1 As String                     '品目名称コード１
        Public HIN_BNR_CD2 As String                     '品目名称コード２
        Public HIN_BNR_CD3 As String                     '品目名称コード３
        Public HIN_BNR_CD4 As String                     '品目名称コード４
        Public HIN_BNR_CD5 As String                     '品目名称コード５
        Public HIN_BNR_CD6 As String                     '品目名称コード６
        Public TUKA_CD As String                         '通貨コード
        Public SYOKEIHI_FL As Integer                    '消費税区分
        Public BUGYO_KARI_KMK As String                  '部課仮科目
        Public BUGYO_KARI_HJO_FL As Integer              '部課仮科目補助区分
        Public BUGYO_KARI_HJO As String                  '部課仮科目補助
        Public YAYOI_KARI_KMK As String                  '変換先仮科目
        Public YAYOI_KARI_HJO_FL As Integer              '変換先仮科目補助区分
        Public YAYOI_KARI_HJO As String                  '変換先仮科目補助
        Public ZAIKO_YOUHI As Integer                    '在庫要否区分
        Public KAKERITU_YOUHI As Integer                 '掛率要否区分
        Public HIN_SYU_CD_HTU As String                  '品種コード_発注
        Public HIN_SYU_CD_SIR As String                  '品種コード_仕入
        Public HIN_SYU_CD_JYU As String                  '品種コード_受託
        Public HIN_SYU_CD_URI As String                  '品種コード_売上
        Public HIN_SYU_CD_NSK As String                  '品種コード_入金
        Public HIN_SYU_CD_PRD As String                  '品種コード_製品
        Public HIN_SYU_CD_AZK As String                  '品種コード_預り金
        Public KOUSEI_FL As FKDef.genmKouseiFl           '構成品区分
        Public HIN_KBN1 As String                        '品目区分１
        Public HIN_KBN2 As String                        '品目区分２
        Public HIN_KBN3 As String                        '品目区分３
        Public HIN_KBN4 As String                        '品目区分４
        Public HIN_KBN5 As String                        '品目区分５
        Public KAZEI_URICD As String                     '課税売上コード
        Public KAZEI_SIRCD As String                     '課税仕入コード
        Public TANA_HOU As FKDef.genmTanaHou             '棚卸方法
        Public GENKA_HOU As FKDef.genmGenkaHou           '原価方法
        Public YOTEI_SUR_YOUHI As FKDef.genmYoteiSurYouhi  '予定数設定区分
        Public YOTEI_SUR As Decimal                     '(商品)標準発注量

        ''' <summary>
        ''' Prices come in NUKI and KOMI pairs. The notes describe NUKI as the local-currency figure
        ''' and KOMI as the domestic-currency figure for the same price.
        ''' </summary>
        Public HGEN_TNK_NUKI As Decimal   '標準 発注原単価（現地通貨）
        Public HGEN_CASE_TNK_NUKI As Decimal   '標準 発注ケース単価（現地通貨）
        Public HSIR_TNK_NUKI As Decimal   '標準 仕入単価（現地通貨）
        Public HSIR_TNK_KOMI As Decimal   '標準 仕入（国内通貨）
        Public HSIR_CASE_TNK_NUKI As Decimal   '標準 仕入（現地通貨）
        Public HSIR_CASE_TNK_KOMI As Decimal   '標準 仕入（国内通貨）
        Public HURI_TNK_NUKI As Decimal   '平均 仕入単価（現地通貨）
        Public HURI_TNK_KOMI As Decimal   '平均 仕入（国内通貨）
        Public HURI_CASE_TNK_NUKI As Decimal   '平均 仕入（現地通貨）
        Public HURI_CASE_TNK_KOMI As Decimal   '平均 仕入（国内通貨）
        Public URI_TNK1_NUKI As Decimal   '１単位売上 単価（現地通貨）
        Public URI_TNK1_KOMI As Decimal   '１単位売上 （国内通貨）
        Public URI_TNK2_NUKI As Decimal   '２単位売上 単価（現地通貨）
        Public URI_TNK2_KOMI As Decimal   '２単位売上 （国内通貨）
        Public URI_TNK3_NUKI As Decimal   '３単位売上 単価（現地通貨）
        Public URI_TNK3_KOMI As Decimal   '３単位売上 （国内通貨）
        Public URI_TNK4_NUKI As Decimal   '４単位売上 単価（現地通貨）
        Public URI_TNK4_KOMI As Decimal   '４単位売上 （国内通貨）
        Public TANI_NM As String                         '単位名称
        Public TOKSK_CD As String                        '得意先コード
        Public TOKSK_RM As String                        '得意先略名
        Public SIRSK_CD As String                        '仕入先コード
        Public SIRSK_RM As String                        '仕入先略名
        Public HATU_LOTTO As Decimal                    '発注ロット
        Public LEAD_TIME As Integer                   'リードタイム
        Public TANKA_FL As Integer                   '単価一任FL共通 0:一任単価 1:固定単価（品目マスタ）
        Public HIRI_SUR As Decimal                     '評価杯数（品目マスタ）
        Public TANI_JUR As Decimal                     '容量（品目マスタ）
        Public JUR_TANI_NM As String                         '単位名称（品目マスタ）
        Public KNG_HSU_FL As Integer                   '金額丸め端数処理区分
        '品目の使用区分
        Public SIYO_KBN As Integer
        '品目の頻度区分
        Public HINDO As Integer
        'FK091:品目構成マスタ登録用追加フィールド
        Public M50_SOUKO_RM As String        '品目.倉庫
        Public M50_JIGYOU_CD As String        '品目.事業
        '変更１０
        Public M09_HIN_NM As String        '構成.品目名
        Public M09_HIN_NM2 As String        '構成.品目名２
        '変更１１
        Public M10_HIN_NM As String        '構成.品目名
        Public M10_HIN_NM2 As String        '構成.品目名２

        ''' <summary>
        ''' Composition flag and tax flag each get the same CheckOn and LockOn Integer pair used for
        ''' the foreign flag in the customer and supplier records.
        ''' </summary>
        Public KOSEI_FL_CheckOn As Integer   '構成品区分
        Public KOSEI_FL_LockOn As Integer   '構成品区分
        Public SYOKEIHI_FL_CheckOn As Integer   '消費税区分
        Public SYOKEIHI_FL_LockOn As Integer   '消費税区分

    End Structure


#Region "プロシージャ定義"
#Region "データ表示(F9) "
    '-------------------------------------------------------------------------------
    '   名称:FK02_Search_Kaisyu(回収方法)
    '   機能:FK02_002(その他マスタ表示)を表示し、コードが選択した回収方法
    '       　データをスプレッドに表示する.
    '   機能:SELECT Ｂ部（ＳＥＬＥＣＴ部）
    '       　回収方法マスタから指定コードと一致するデータを読み込み、
    '       　取引先登録画面(or請求先登録画面)のスプレッドに表示する。
    '   パラ:PI_KaisyuCd     - （入力）回収方法コード
    '        PI_ShowDisp     - （入力）true=一覧表示 false=コード指定表示
    '   戻値:0           - 正常終了
    '            100         - キャンセル
    '           15          - 該当データなし
    '           -255        - その他のエラー
    '   備考:
    '-------------------------------------------------------------------------------
    Public Function FK02_Search_Kaisyu(
     ByVal PI_KaisyuCd As String,
     ByVal PI_ShowDisp As Boolean) As Integer

        ' intRtn starts at -255 and keeps that value unless a branch below sets it. A read error
        ' other than Inv and any caught exception both end with -255.
        Dim strSQL As String
        Dim dstWork As DataSet = Nothing
        Dim mdiFK02_002 As FRM_FK02_002 = Nothing
        Dim intRtn As Integer = -255
        Dim typErr As Com01Def.Com01Err

        Dim strMessage As String
        strMessage = ""

        Try
            '------------------------
            ' パラメタのチェック
            '------------------------
            PI_KaisyuCd = Trim(PI_KaisyuCd)

            ' The result record is cleared before anything can fail, so after a cancel, a
            ' not-found or an error the caller sees an empty record rather than the previous
            ' lookup's values.
            gusrFK02_Kaisyu.Initialize()
            '------------------------
            ' 仮出力用変数の初期化
            '------------------------
            '----------------------------
            ' SQL文の作成
            '----------------------------
            strSQL = ""
            ' The columns are aliased to BNR_CD and BNR_NM, and the direct-mode reader below reads
            ' those alias names, not the table's own column names.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " KAISYU_CD AS BNR_CD, "
            strSQL = strSQL & " KAISYU_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M23_KAISYU "
            strSQL = strSQL & "WHERE"
            ' The code filter is added only in direct mode. For example, the input " O'K " is
            ' trimmed to O'K and becomes KAISYU_CD = 'O''K' AND; doubling the quote keeps it
            ' inside the SQL literal.
            If PI_ShowDisp = False Then
                strSQL = strSQL & " KAISYU_CD = '" & Replace(PI_KaisyuCd, "'", "''") & "' AND"
            End If
            ' Only rows whose LINE_NO is 1 are considered, in both list and direct mode.
            strSQL = strSQL & " LINE_NO = 1 AND "
            ' The company condition is always appended last, so it closes the trailing AND left by
            ' the optional code filter and the LINE_NO condition.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            '----------------------------
            ' データテーブルの初期化
            '----------------------------
            'PI_ShowDispがTrueなら一覧表示へ
            If PI_ShowDisp = True Then
                ' Mode, selection flag, SQL and initial code are all module-level variables
                ' written before the dialog is created, so they must be set in this order, ahead
                ' of ShowDialog.
                genmFK02_Mode = FK02Mode.Kaisyu
                ' The flag is reset first so that a True found after the dialog closes can only
                ' come from something that ran while it was open.
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gblnFK02_initCd = PI_KaisyuCd

                mdiFK02_002 = New FRM_FK02_002
                ' ShowDialog blocks until the picker closes, so the flag check below sees its
                ' final state.
                mdiFK02_002.ShowDialog()
                ' After disposal the reference is set to Nothing, so the Finally block disposes
                ' the form only if an exception struck before this point.
                mdiFK02_002.Dispose()
                mdiFK02_002 = Nothing

                ' In list mode the return value depends only on the flag: True gives 0, anything
                ' else gives 100. This function writes nothing into gusrFK02_Kaisyu here beyond
                ' the earlier Initialize.
                If gblnFK02_Select = True Then
                    intRtn = 0
                Else
                    intRtn = 100
                End If
            Else
                ' The DataSet is created only for direct mode; the Finally block releases it on
                ' every path that leaves it set.
                dstWork = New DataSet
                '----------------------------
                ' SQL文の実行
                '----------------------------
                typErr = gcnnMain.ExecuteAdapter(strSQL, dstWork, "")
                'データ読込失敗時
                If typErr <> Com01Def.Com01Err.Ok Then
                    ' An Inv result gives the header's not-found code 15 with no message box,
                    ' while every other failure sets a message and leaves -255.
                    If typErr = Com01Def.Com01Err.Inv Then
                        intRtn = 15 'nothing
                    Else
                        strMessage = "回収方法マスタの読み込みに失敗しました。"
                    End If
                Else
                    ' Only the first row is read; any further rows are ignored. A DBNull value
                    ' makes CStr throw, and the Catch block turns that into the message shown in
                    ' Finally.
                    gusrFK02_Kaisyu.BNR_CD = CStr(dstWork.Tables(0).Rows(0).Item("BNR_CD")).Trim
                    gusrFK02_Kaisyu.BNR_NM = CStr(dstWork.Tables(0).Rows(0).Item("BNR_NM")).Trim
                    ' The DataSet is disposed and cleared on success so the Finally block does not
                    ' dispose it a second time.
                    dstWork.Dispose()
                    dstWork = Nothing
                    intRtn = 0
                End If
            End If

        Catch ex As Exception
            ' Frame 0 of a trace built here is this function itself, so the message names its
            ' declaring type and its method name after the exception text.
            Dim trace As New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            'エラー発生なら解放処理を行う
            Try
                ' Each disposal has its own Try, so a failure releasing the form cannot stop the
                ' DataSet release or the message box that follow.
                If mdiFK02_002 Is Nothing = False Then
                    mdiFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try
            Try
                ' This still holds a DataSet on the read-failure path and after an exception,
                ' since only the success branch clears it.
                If dstWork Is Nothing = False Then
                    dstWork.Dispose()
                End If

            Catch ex As Exception

            End Try

            'エラーがあればメッセージを表示する
            If strMessage <> "" Then
                ' The message box is shown once, after cleanup, for both read failures and
                ' exceptions, titled with C_MODULE_NAME. Not-found and cancel results show
                ' nothing.
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Return values follow from the branches: 0 for a direct hit or a list selection, 100 for
        ' a list cancel, 15 for Inv, and -255 otherwise.
        Return intRtn

    End Function
    '-------------------------------------------------------------------------------
    '   名称:FK02_Search_Tuka(通貨)
    '   機能:FK02_002(その他マスタ表示)を表示し、コードが選択した通貨データを
    '     　スプレッドに表示する.
    '   機能:SELECT Ｂ部（ＳＥＬＥＣＴ部）
    '       　通貨マスタから指定コードと一致するデータを読み込み、
    '       　取引先登録画面(or請求先登録画面)のスプレッドに表示する。
    '   パラ:PI_ShowDisp     - （入力）true=一覧表示 false=コード指定表示
    '   戻値:0           - 正常終了
    '            100         - キャンセル
    '           15          - 該当データなし
    '           -255        - その他のエラー
    '   備考:
    '-------------------------------------------------------------------------------
    Public Function FK02_Search_Tuka(
     ByVal PI_TukaCd As String,
     ByVal PI_ShowDisp As Boolean,
     Optional ByVal PI_Ym As String = "") As Integer

        Dim strSQL As String
        Dim dstWork As DataSet = Nothing
        Dim mdiFK02_002 As FRM_FK02_002 = Nothing
        Dim intRtn As Integer = -255
        Dim typErr As Com01Def.Com01Err

        Dim strMessage As String
        strMessage = ""

        Try
            '------------------------
            ' パラメタのチェック
            '------------------------
            PI_TukaCd = Trim(PI_TukaCd)
            ' The optional year-month is trimmed like the code. It feeds only the rate join, so it
            ' never excludes currency rows, only which rate row matches.
            PI_Ym = Trim(PI_Ym)
            ' Clearing gusrFK02_Tuka first means RATE and the digit counts read as zero after a
            ' failed or cancelled lookup, not the previous currency's values.
            gusrFK02_Tuka.Initialize()
            '------------------------
            ' 仮出力用変数の初期化
            '------------------------
            '----------------------------
            ' SQL文の作成
            '----------------------------
            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " A.TUKA_CD, "
            strSQL = strSQL & " A.TUKA_NM, "
            strSQL = strSQL & " A.TUKA_KIGO, "
            strSQL = strSQL & " A.TANKA_KETA, "
            strSQL = strSQL & " A.KIN_KETA, "
            ' IsNull turns a missing rate into 1. For example, a currency with no M66_RATE row for
            ' the given month and company comes back with RATE 1.
            strSQL = strSQL & " IsNull(B.RATE, 1) AS RATE "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M65_TUKA AS A "
            ' The month and company conditions sit in the LEFT JOIN's ON clause. Moving them into
            ' WHERE would drop currencies that have no rate row for that month instead of
            ' returning them with rate 1.
            strSQL = strSQL & " LEFT JOIN M66_RATE AS B ON "
            strSQL = strSQL & " B.TUKA_CD = A.TUKA_CD AND B.YM = '" & Replace(PI_Ym, "'", "''") & "' AND B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'"
            strSQL = strSQL & "WHERE"
            ' The currency-code filter is qualified with the alias A because TUKA_CD exists in
            ' both joined tables.
            If PI_ShowDisp = False Then
                strSQL = strSQL & " A.TUKA_CD = '" & Replace(PI_TukaCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '----------------------------
            ' データテーブルの初期化
            '----------------------------
            'PI_ShowDispがTrueなら一覧表示へ
            If PI_ShowDisp = True Then
                ' Selects currency mode and passes the joined SQL, including the rate column, to
                ' the shared picker.
                genmFK02_Mode = FK02Mode.Tuka
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gblnFK02_initCd = PI_TukaCd

                mdiFK02_002 = New FRM_FK02_002
                mdiFK02_002.ShowDialog()
                mdiFK02_002.Dispose()
                mdiFK02_002 = Nothing

                If gblnFK02_Select = True Then
                    intRtn = 0
                Else
                    intRtn = 100
                End If
            Else
                dstWork = New DataSet
                '----------------------------
                ' SQL文の実行
                '----------------------------
                typErr = gcnnMain.ExecuteAdapter(strSQL, dstWork, "")
                'データ読込失敗時
                If typErr <> Com01Def.Com01Err.Ok Then
                    If typErr = Com01Def.Com01Err.Inv Then
                        intRtn = 15 'nothing
                    Else
                        strMessage = "通貨マスタの読み込みに失敗しました。"
                    End If
                Else
                    ' Text columns are trimmed, digit counts are converted with CInt and the rate
                    ' with CDec. A DBNull in TUKA_KIGO or in either digit column throws into the
                    ' Catch block.
                    gusrFK02_Tuka.TUKA_CD = CStr(dstWork.Tables(0).Rows(0).Item("TUKA_CD")).Trim
                    gusrFK02_Tuka.TUKA_NM = CStr(dstWork.Tables(0).Rows(0).Item("TUKA_NM")).Trim
                    gusrFK02_Tuka.TUKA_KIGO = CStr(dstWork.Tables(0).Rows(0).Item("TUKA_KIGO")).Trim
                    gusrFK02_Tuka.TANKA_KETA = CInt(dstWork.Tables(0).Rows(0).Item("TANKA_KETA"))
                    gusrFK02_Tuka.KIN_KETA = CInt(dstWork.Tables(0).Rows(0).Item("KIN_KETA"))
                    ' RATE cannot be DBNull here because the query replaces a missing rate with 1.
                    gusrFK02_Tuka.RATE = CDec(dstWork.Tables(0).Rows(0).Item("RATE"))
                    dstWork.Dispose()
                    dstWork = Nothing
                    intRtn = 0
                End If
            End If

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            'エラー発生なら解放処理を行う
            Try
                If mdiFK02_002 Is Nothing = False Then
                    mdiFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            Try
                If dstWork Is Nothing = False Then
                    dstWork.Dispose()
                End If

            Catch ex As Exception

            End Try

            'エラーがあればメッセージを表示する
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    '   名称:FK02_Search_Busyo(部署)
    '   機能:FK02_001(部署マスタ表示)を表示し、コードが選択した部署のデータを
    '       　スプレッドに表示する.
    '   機能:SELECT Ｂ部（ＳＥＬＥＣＴ部）
    '       　部署マスタから指定コードと一致するデータを読み込み、
    '       　取引先登録画面(or請求先登録画面)のスプレッドに表示する。
    '   パラ:PI_ShowDisp     - （入力）true=一覧表示 false=コード指定表示
    '   戻値:0           - 正常終了
    '            100         - キャンセル
    '           15          - 該当データなし
    '           -255        - その他のエラー
    '   備考:
    '-------------------------------------------------------------------------------
    Public Function FK02_Search_Busyo(
     ByVal PI_BusyoCd As String,
     ByVal PI_ShowDisp As Boolean) As Integer

        Dim strSQL As String
        Dim dstWork As DataSet = Nothing
        Dim mdiFK02_001 As FRM_FK02_001 = Nothing
        Dim intRtn As Integer = -255
        Dim typErr As Com01Def.Com01Err

        Dim strMessage As String
        strMessage = ""

        Try
            '------------------------
            ' パラメタのチェック
            '------------------------
            PI_BusyoCd = Trim(PI_BusyoCd)
            ' As in the other lookups, gusrFK02_Busyo is cleared before the query is built or run.
            gusrFK02_Busyo.Initialize()
            '------------------------
            ' 仮出力用変数の初期化
            '------------------------
            '----------------------------
            ' SQL文の作成
            '----------------------------
            strSQL = ""
            'PI_ShowDispがTrue(一覧表示)の場合は後で行数の制限がかかる為、
            'SELECT TOP 〜は指定しない
            If PI_ShowDisp = False Then
                ' In list mode the SQL stored in gstrFK02_Sql starts at the column list without
                ' SELECT, so it is not a complete statement on its own. Direct mode gets a full
                ' statement.
                strSQL = strSQL & "SELECT"
            End If
            ' BUSYO_KM is selected but only the code and name are copied in direct mode.
            strSQL = strSQL & " BS.BUSYO_CD, "
            strSQL = strSQL & " BS.BUSYO_NM, "
            strSQL = strSQL & " BS.BUSYO_KM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M81_BUSYO AS BS "
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " BS.BUSYO_CD = '" & Replace(PI_BusyoCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " BS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            '----------------------------
            ' データテーブルの初期化
            '----------------------------
            'PI_ShowDispがTrueなら一覧表示へ
            If PI_ShowDisp = True Then
                ' This lookup sets mode, flag and SQL but not gblnFK02_initCd, so that variable
                ' keeps whatever an earlier lookup stored.
                genmFK02_Mode = FK02Mode.Busyo
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL

                ' Departments use the FRM_FK02_001 picker, while the other three lookups use
                ' FRM_FK02_002.
                mdiFK02_001 = New FRM_FK02_001
                mdiFK02_001.ShowDialog()
                mdiFK02_001.Dispose()
                mdiFK02_001 = Nothing

                If gblnFK02_Select = True Then
                    intRtn = 0
                Else
                    intRtn = 100
                End If
            Else
                dstWork = New DataSet
                '----------------------------
                ' SQL文の実行
                '----------------------------
                typErr = gcnnMain.ExecuteAdapter(strSQL, dstWork, "")
                'データ読込失敗時
                If typErr <> Com01Def.Com01Err.Ok Then
                    If typErr = Com01Def.Com01Err.Inv Then
                        intRtn = 15 'nothing
                    Else
                        strMessage = "部署マスタの読み込みに失敗しました。"
                    End If
                Else
                    ' The department code and name are stored in the generic BNR_CD and BNR_NM
                    ' fields, read by their table column names because this query uses no aliases.
                    gusrFK02_Busyo.BNR_CD = CStr(dstWork.Tables(0).Rows(0).Item("BUSYO_CD")).Trim
                    gusrFK02_Busyo.BNR_NM = CStr(dstWork.Tables(0).Rows(0).Item("BUSYO_NM")).Trim
                    dstWork.Dispose()
                    dstWork = Nothing
                    intRtn = 0
                End If
            End If

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            'エラー発生なら解放処理を行う
            Try
                If mdiFK02_001 Is Nothing = False Then
                    mdiFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            Try
                If dstWork Is Nothing = False Then
                    dstWork.Dispose()
                End If

            Catch ex As Exception

            End Try

            'エラーがあればメッセージを表示する
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    '   名称:FK02_Search_MitTekiyo(見積摘要)
    '   機能:FK02_002(その他マスタ表示)を表示し、コードが選択した見積摘要データを
    '       　スプレッドに表示する.
    '   機能:SELECT Ｂ部（ＳＥＬＥＣＴ部）
    '       　見積摘要マスタから指定コードと一致するデータを読み込み、
    '       　取引先登録画面(or請求先登録画面)のスプレッドに表示する。
    '   パラ:PI_ShowDisp     - （入力）true=一覧表示 false=コード指定表示
    '   戻値:0           - 正常終了
    '            100         - キャンセル
    '           15          - 該当データなし
    '           -255        - その他のエラー
    '   備考:
    '-------------------------------------------------------------------------------
    Public Function FK02_Search_MitTekiyo(
     ByVal PI_MitTekiCd As String,
     ByVal PI_ShowDisp As Boolean) As Integer

        Dim strSQL As String
        Dim dstWork As DataSet = Nothing
        Dim mdiFK02_002 As FRM_FK02_002 = Nothing
        Dim intRtn As Integer = -255
        Dim typErr As Com01Def.Com01Err

        Dim strMessage As String
        strMessage = ""

        Try
            '------------------------
            ' パラメタのチェック
            '------------------------
            PI_MitTekiCd = Trim(PI_MitTekiCd)

            ' Clears gusrFK02_MitTekiyo so a cancelled or unmatched lookup leaves an empty code
            ' and name.
            gusrFK02_MitTekiyo.Initialize()
            '------------------------
            ' 仮出力用変数の初期化
            '------------------------
            '----------------------------
            ' SQL文の作成
            '----------------------------
            strSQL = ""
            ' The aliases match the collection-method lookup, so this list-mode SQL yields the
            ' same BNR_CD and BNR_NM column names.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " MITTEKI_CD AS BNR_CD, "
            strSQL = strSQL & " MITTEKI_NM AS BNR_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M07_MIT_TEKIYO  "
            strSQL = strSQL & "WHERE"
            ' The code filter is added only in direct mode, with quotes doubled as in the other
            ' lookups; list mode shows every remark for the company.
            If PI_ShowDisp = False Then
                strSQL = strSQL & " MITTEKI_CD = '" & Replace(PI_MitTekiCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            '----------------------------
            ' データテーブルの初期化
            '----------------------------
            'PI_ShowDispがTrueなら一覧表示へ
            If PI_ShowDisp = True Then
                ' MitTekiyo mode with the trimmed code as the initial value, using the same
                ' FRM_FK02_002 picker as the collection-method and currency lookups.
                genmFK02_Mode = FK02Mode.MitTekiyo
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gblnFK02_initCd = PI_MitTekiCd

                mdiFK02_002 = New FRM_FK02_002
                mdiFK02_002.ShowDialog()
                mdiFK02_002.Dispose()
                mdiFK02_002 = Nothing

                If gblnFK02_Select = True Then
                    intRtn = 0
                Else
                    intRtn = 100
                End If
            Else
                dstWork = New DataSet
                '----------------------------
                ' SQL文の実行
                '----------------------------
                typErr = gcnnMain.ExecuteAdapter(strSQL, dstWork, "")
                'データ読込失敗時
                If typErr <> Com01Def.Com01Err.Ok Then
                    If typErr = Com01Def.Com01Err.Inv Then
                        intRtn = 15 'nothing
                    Else
                        strMessage = "見積摘要マスタの読み込みに失敗しました。"
                    End If
                Else
                    ' Reads only the first row's code and name, trimmed; a DBNull in either column
                    ' throws into the Catch block and gives -255.
                    gusrFK02_MitTekiyo.BNR_CD = CStr(dstWork.Tables(0).Rows(0).Item("BNR_CD")).Trim
                    gusrFK02_MitTekiyo.BNR_NM = CStr(dstWork.Tables(0).Rows(0).Item("BNR_NM")).Trim
                    dstWork.Dispose()
                    dstWork = Nothing
                    intRtn = 0
                End If
            End If

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            'エラー発生なら解放処理を行う
            Try
                If mdiFK02_002 Is Nothing = False Then
                    mdiFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try
            Try
                If dstWork Is Nothing = False Then
                    dstWork.Dispose()
                End If

            Catch ex As Exception

            End Try

            'エラーがあればメッセージを表示する
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

#End Region


#End Region


End Module
