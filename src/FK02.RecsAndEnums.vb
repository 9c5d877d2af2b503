' Declares record structures named after master tables (item, summary, account, transfer fee,
' staff, warehouse, classification, business, department, currency), each with an Initialize that
' sets every field it lists to an empty string, zero or a chosen enum member. A variable can then
' be reused for another row without keeping values from the previous one. Because these are
' Structures, assignment copies every field, and Initialize changes only the variable it is called
' on; called on a value read from a collection or property, it clears a temporary copy. The enums
' that follow have fixed integer values, and FK02Hin_TaisyoParam uses 1, 2 and 4, single bits that
' can be joined with Or and tested with And.
Partial Public Module FK02

#Region "構造体定義"
    ''' <summary> 品目マスタから読み込み </summary>
    ''' <remarks></remarks>
    Partial Public Structure gtypHin_Rec
        '2019/02/26 ８章区分を追加

        '2019/02/26 Lead_Timeを追加

        '---------------------------------------------------------------------
        '××2020.06.18↓↓
        ' 細目を取っ払ったので、項目追加
        '××2020.06.18↑↑
        '---------------------------------------------------------------------


        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Clears the item record field by field: strings become empty rather than Nothing, and
            ' numeric flags, quantities and prices become 0, so a reused variable shows nothing
            ' left from a previous item.
            Me.HIN_CD = ""
            Me.HIN_KM = ""
            Me.HIN_NM = ""
            Me.HIN_RM = ""
            Me.HIN_NM2 = ""
            Me.MEKAHIN = ""
            Me.JIGYOU_CD = ""
            Me.JAN_Cd = ""
            Me.SOUKO_CD = ""
            Me.HIN_BNR_CD1 = ""
            Me.HIN_BNR_CD2 = ""
            Me.HIN_BNR_CD3 = ""
            Me.HIN_BNR_CD4 = ""
            Me.HIN_BNR_CD5 = ""
            Me.HIN_BNR_CD6 = ""
            Me.TUKA_CD = ""
            Me.SYOKEIHI_FL = 0
            Me.BUGYO_KARI_KMK = ""
            Me.BUGYO_KARI_HJO_FL = 0
            Me.BUGYO_KARI_HJO = ""
            Me.YAYOI_KARI_KMK = ""
            Me.YAYOI_KARI_HJO_FL = 0
            Me.YAYOI_KARI_HJO = ""
            Me.ZAIKO_YOUHI = 0
            Me.KAKERITU_YOUHI = 0
            Me.HIN_SYU_CD_HTU = ""
            Me.HIN_SYU_CD_SIR = ""
            Me.HIN_SYU_CD_JYU = ""
            Me.HIN_SYU_CD_URI = ""
            Me.HIN_SYU_CD_NSK = ""
            Me.HIN_SYU_CD_PRD = ""
            Me.HIN_SYU_CD_AZK = ""
            ' These three start at the named members Nasi, StandardCost and NotNeed rather than at
            ' a raw 0, so every cleared item carries those choices; changing one of these defaults
            ' changes what every freshly cleared record holds.
            Me.KOUSEI_FL = FKDef.genmKouseiFl.Nasi
            Me.HIN_KBN1 = ""
            Me.HIN_KBN2 = ""
            Me.HIN_KBN3 = ""
            Me.HIN_KBN4 = ""
            Me.HIN_KBN5 = ""
            Me.KAZEI_URICD = ""
            Me.KAZEI_SIRCD = ""
            Me.TANA_HOU = FKDef.genmTanaHou.StandardCost
            Me.GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            Me.YOTEI_SUR_YOUHI = FKDef.genmYoteiSurYouhi.NotNeed
            Me.YOTEI_SUR = 0
            ' All the price fields, in both their _NUKI and _KOMI forms and for unit and case, are
            ' zeroed together so no pair is left half set from the last item.
            Me.HGEN_TNK_NUKI = 0
            Me.HGEN_CASE_TNK_NUKI = 0
            Me.HSIR_TNK_NUKI = 0
            Me.HSIR_TNK_KOMI = 0
            Me.HSIR_CASE_TNK_NUKI = 0
            Me.HSIR_CASE_TNK_KOMI = 0
            Me.HURI_TNK_NUKI = 0
            Me.HURI_TNK_KOMI = 0
            Me.HURI_CASE_TNK_NUKI = 0
            Me.HURI_CASE_TNK_KOMI = 0
            Me.URI_TNK1_NUKI = 0
            Me.URI_TNK1_KOMI = 0
            Me.URI_TNK2_NUKI = 0
            Me.URI_TNK2_KOMI = 0
            Me.URI_TNK3_NUKI = 0
            Me.URI_TNK3_KOMI = 0
            Me.URI_TNK4_NUKI = 0
            Me.URI_TNK4_KOMI = 0
            Me.TANI_NM = ""
            Me.TOKSK_CD = ""
            Me.TOKSK_RM = ""
            Me.SIRSK_CD = ""
            Me.SIRSK_RM = ""
            ' Assigning Nothing gives the default value of this field's type: 0 for a numeric
            ' type, or a null reference for a reference type.
            Me.HATU_LOTTO = Nothing
            Me.LEAD_TIME = 0
            Me.TANKA_FL = 0
            Me.HIRI_SUR = 0
            Me.TANI_JUR = 0
            Me.JUR_TANI_NM = ""
            Me.KNG_HSU_FL = 0
            Me.SIYO_KBN = 0
            Me.HINDO = 0

            '---------------------------------------------------------------------
            '××2020.06.18↓↓
            Me.M50_SOUKO_RM = ""
            ' The M50_, M09_ and M10_ fields are cleared with the rest; any field added to the
            ' structure must also be added to this method, or it keeps its old value when the
            ' variable is reused.
            Me.M50_JIGYOU_CD = ""
            Me.M09_HIN_NM = ""
            Me.M09_HIN_NM2 = ""
            Me.M10_HIN_NM = ""
            Me.M10_HIN_NM2 = ""
            '××2020.06.18↑↑
            '---------------------------------------------------------------------

            Me.KOSEI_FL_CheckOn = 0
            ' Both the composition flag and the SYOKEIHI flag have a CheckOn and a LockOn value,
            ' and all four reset to 0.
            Me.KOSEI_FL_LockOn = 0
            Me.SYOKEIHI_FL_CheckOn = 0
            Me.SYOKEIHI_FL_LockOn = 0
        End Sub
    End Structure
    ''' <summary> 摘要マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypTekiyou_Rec
        Dim TEKI_CD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String

        ''' <summary>
        ''' With only string fields, a default-constructed value differs from an initialized one
        ''' only in holding Nothing instead of empty strings.
        ''' </summary>
        Public Sub Initialize()

            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""

        End Sub
    End Structure
    ''' <summary> 自社マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypKoza_Rec
        Dim KOZA_CD As String
        Dim BANK_CD As String
        Dim SITEN_CD As String
        ''' <summary>
        ''' KOZA_SYU holds the account kind as an FKDef.genmKozaSyu member, while KOZA_SYU_NM holds
        ''' its display text separately.
        ''' </summary>
        Dim KOZA_SYU As FKDef.genmKozaSyu
        Dim KOZA_SYU_NM As String
        Dim KOZA_NO As String
        Dim KOZA_NM As String
        Dim BANK_KM As String
        Dim SITEN_KM As String
        Dim KANAMEIGI As String
        Dim YAYOI_HJO As String         ''2018.05.22追加
        Dim BUGYO_HJO As String
        Dim DAIJIN_HJO As String

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Resets all thirteen account fields, including the three helper codes at the end, so
            ' none survives from a previous account.
            Me.KOZA_CD = ""
            Me.BANK_CD = ""
            Me.SITEN_CD = ""
            ' Kind and display name are set as a pair, Toza with the text 当座; changing one default
            ' without the other leaves a cleared record whose name does not match its kind.
            Me.KOZA_SYU = FKDef.genmKozaSyu.Toza
            Me.KOZA_SYU_NM = "当座"
            Me.KOZA_NO = ""
            Me.KOZA_NM = ""
            Me.BANK_KM = ""
            Me.SITEN_KM = ""
            Me.KANAMEIGI = ""
            Me.YAYOI_HJO = ""  'R2.3.3 請求書テキストで補助コードを表示したいためここに追加
            Me.BUGYO_HJO = ""
            Me.DAIJIN_HJO = ""
        End Sub
    End Structure
    ''' <summary> 振込手数料マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypFuriTesuryo
        ''' <summary> 会社コード </summary>
        Dim KAISYA_CD As String
        ''' <summary> 口座CD </summary>
        Dim KOZA_CD As String
        ''' <summary> 条件金額 </summary>
        Dim TO_KIN As Decimal
        ''' <summary> 手数料1 </summary>
        Dim TESURYO_1 As Decimal
        ''' <summary> 手数料2 </summary>
        Dim TESURYO_2 As Decimal
        ''' <summary> 手数料3 </summary>
        Dim TESURYO_3 As Decimal
        ''' <summary> 手数料4 </summary>
        Dim TESURYO_4 As Decimal
        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Every amount becomes a Decimal 0, so a cleared row has a zero threshold and four
            ' zero fees.
            Me.KAISYA_CD = ""
            Me.KOZA_CD = ""
            Me.TO_KIN = 0
            Me.TESURYO_1 = 0
            Me.TESURYO_2 = 0
            Me.TESURYO_3 = 0
            Me.TESURYO_4 = 0
        End Sub
    End Structure

    ''' <summary> 担当者マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypTanto_Rec
        Dim TAN_CD As String
        Dim TAN_NM As String
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim BUKA_RM As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_NM As String
        Dim JIGYOU_RM As String
        Dim PASS As String
        Dim MAIL As String
        Dim MAIL_ACCOUNT As String
        Dim MAIL_PASS As String
        ''' <summary>
        ''' SIYO_KBN is typed as an enum, so it holds FKDef.genmSiyoKbn members rather than raw
        ''' integers.
        ''' </summary>
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>
        ''' Approval settings repeat for five groups, MIT, JYU, URI, HTU and SIR, each with a NOT,
        ''' FIRST and END level; every level has an Integer flag and a Decimal amount, and FIRST and
        ''' END also hold a main and a sub approver string, giving 10 fields per group and 50 in
        ''' all.
        ''' </summary>
        Dim MIT_NOT_APPROVAL_FL As Integer
        Dim MIT_NOT_APPROVAL_KIN As Decimal
        Dim MIT_FIRST_APPROVAL_FL As Integer
        Dim MIT_FIRST_APPROVAL_KIN As Decimal
        Dim MIT_FIRST_APPROVER_MAIN As String
        Dim MIT_FIRST_APPROVER_SUB As String
        Dim MIT_END_APPROVAL_FL As Integer
        Dim MIT_END_APPROVAL_KIN As Decimal
        Dim MIT_END_APPROVER_MAIN As String
        Dim MIT_END_APPROVER_SUB As String
        Dim JYU_NOT_APPROVAL_FL As Integer
        Dim JYU_NOT_APPROVAL_KIN As Decimal
        Dim JYU_FIRST_APPROVAL_FL As Integer
        Dim JYU_FIRST_APPROVAL_KIN As Decimal
        Dim JYU_FIRST_APPROVER_MAIN As String
        Dim JYU_FIRST_APPROVER_SUB As String
        Dim JYU_END_APPROVAL_FL As Integer
        Dim JYU_END_APPROVAL_KIN As Decimal
        Dim JYU_END_APPROVER_MAIN As String
        Dim JYU_END_APPROVER_SUB As String
        Dim URI_NOT_APPROVAL_FL As Integer
        Dim URI_NOT_APPROVAL_KIN As Decimal
        Dim URI_FIRST_APPROVAL_FL As Integer
        Dim URI_FIRST_APPROVAL_KIN As Decimal
        Dim URI_FIRST_APPROVER_MAIN As String
        Dim URI_FIRST_APPROVER_SUB As String
        Dim URI_END_APPROVAL_FL As Integer
        Dim URI_END_APPROVAL_KIN As Decimal
        Dim URI_END_APPROVER_MAIN As String
        Dim URI_END_APPROVER_SUB As String
        Dim HTU_NOT_APPROVAL_FL As Integer
        Dim HTU_NOT_APPROVAL_KIN As Decimal
        Dim HTU_FIRST_APPROVAL_FL As Integer
        Dim HTU_FIRST_APPROVAL_KIN As Decimal
        Dim HTU_FIRST_APPROVER_MAIN As String
        Dim HTU_FIRST_APPROVER_SUB As String
        Dim HTU_END_APPROVAL_FL As Integer
        Dim HTU_END_APPROVAL_KIN As Decimal
        Dim HTU_END_APPROVER_MAIN As String
        Dim HTU_END_APPROVER_SUB As String
        Dim SIR_NOT_APPROVAL_FL As Integer
        Dim SIR_NOT_APPROVAL_KIN As Decimal
        Dim SIR_FIRST_APPROVAL_FL As Integer
        Dim SIR_FIRST_APPROVAL_KIN As Decimal
        Dim SIR_FIRST_APPROVER_MAIN As String
        Dim SIR_FIRST_APPROVER_SUB As String
        Dim SIR_END_APPROVAL_FL As Integer
        Dim SIR_END_APPROVAL_KIN As Decimal
        Dim SIR_END_APPROVER_MAIN As String
        Dim SIR_END_APPROVER_SUB As String

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Clears identity, contact and login strings first, then every approval field group by
            ' group in declaration order.
            Me.TAN_CD = ""
            Me.TAN_NM = ""
            Me.TAN_RM = ""
            Me.BUKA_CD = ""
            Me.BUKA_RM = ""
            Me.JIGYOU_CD = ""
            Me.JIGYOU_NM = ""
            Me.JIGYOU_RM = ""
            Me.PASS = ""
            Me.MAIL = ""
            Me.MAIL_ACCOUNT = ""
            Me.MAIL_PASS = ""
            ' SIYO_KBN starts at SiyoOn, so a cleared staff record is in that state rather than at
            ' whichever member has the value 0.
            Me.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            Me.MIT_NOT_APPROVAL_FL = 0
            ' Assigning Nothing to a Decimal gives 0D, so every _KIN amount ends at the same zero
            ' as the flags, and a zero amount cannot be told apart from one that was never set.
            Me.MIT_NOT_APPROVAL_KIN = Nothing
            Me.MIT_FIRST_APPROVAL_FL = 0
            Me.MIT_FIRST_APPROVAL_KIN = Nothing
            Me.MIT_FIRST_APPROVER_MAIN = ""
            Me.MIT_FIRST_APPROVER_SUB = ""
            Me.MIT_END_APPROVAL_FL = 0
            Me.MIT_END_APPROVAL_KIN = Nothing
            Me.MIT_END_APPROVER_MAIN = ""
            Me.MIT_END_APPROVER_SUB = ""
            Me.JYU_NOT_APPROVAL_FL = 0
            Me.JYU_NOT_APPROVAL_KIN = Nothing
            Me.JYU_FIRST_APPROVAL_FL = 0
            Me.JYU_FIRST_APPROVAL_KIN = Nothing
            Me.JYU_FIRST_APPROVER_MAIN = ""
            Me.JYU_FIRST_APPROVER_SUB = ""
            Me.JYU_END_APPROVAL_FL = 0
            Me.JYU_END_APPROVAL_KIN = Nothing
            Me.JYU_END_APPROVER_MAIN = ""
            Me.JYU_END_APPROVER_SUB = ""
            Me.URI_NOT_APPROVAL_FL = 0
            Me.URI_NOT_APPROVAL_KIN = Nothing
            Me.URI_FIRST_APPROVAL_FL = 0
            Me.URI_FIRST_APPROVAL_KIN = Nothing
            Me.URI_FIRST_APPROVER_MAIN = ""
            Me.URI_FIRST_APPROVER_SUB = ""
            Me.URI_END_APPROVAL_FL = 0
            Me.URI_END_APPROVAL_KIN = Nothing
            Me.URI_END_APPROVER_MAIN = ""
            Me.URI_END_APPROVER_SUB = ""
            Me.HTU_NOT_APPROVAL_FL = 0
            Me.HTU_NOT_APPROVAL_KIN = Nothing
            Me.HTU_FIRST_APPROVAL_FL = 0
            Me.HTU_FIRST_APPROVAL_KIN = Nothing
            Me.HTU_FIRST_APPROVER_MAIN = ""
            Me.HTU_FIRST_APPROVER_SUB = ""
            Me.HTU_END_APPROVAL_FL = 0
            Me.HTU_END_APPROVAL_KIN = Nothing
            Me.HTU_END_APPROVER_MAIN = ""
            Me.HTU_END_APPROVER_SUB = ""
            Me.SIR_NOT_APPROVAL_FL = 0
            Me.SIR_NOT_APPROVAL_KIN = Nothing
            Me.SIR_FIRST_APPROVAL_FL = 0
            Me.SIR_FIRST_APPROVAL_KIN = Nothing
            Me.SIR_FIRST_APPROVER_MAIN = ""
            Me.SIR_FIRST_APPROVER_SUB = ""
            Me.SIR_END_APPROVAL_FL = 0
            Me.SIR_END_APPROVAL_KIN = Nothing
            Me.SIR_END_APPROVER_MAIN = ""
            Me.SIR_END_APPROVER_SUB = ""
        End Sub
    End Structure
    ''' <summary> 倉庫マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypSouko_Rec
        Dim SOUKO_CD As String
        Dim SOUKO_NM As String
        Dim SOUKO_RM As String
        Dim JIGYOU_CD As String
        Dim SOUKO_BNR_CD As String
        Dim EIG_TNT_CD As String
        Dim SOUKO_KBN As String
        ''' <summary>
        ''' Uses the same FKDef.genmSiyoKbn type as the staff record.
        ''' </summary>
        Dim SIYO_KBN As FKDef.genmSiyoKbn

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Clears the warehouse codes and names, and sets SIYO_KBN to SiyoOn just as the staff
            ' record does.
            Me.SOUKO_CD = ""
            Me.SOUKO_NM = ""
            Me.SOUKO_RM = ""
            Me.JIGYOU_CD = ""
            Me.SOUKO_BNR_CD = ""
            Me.EIG_TNT_CD = ""
            Me.SOUKO_KBN = ""
            Me.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
        End Sub
    End Structure
    ''' <summary> 分類マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypBnr_Rec
        ''' <summary> 分類区分 </summary>
        Dim BNR_KBN As String
        Dim BNR_CD As String
        Dim BNR_NM As String

        ''' <summary>
        ''' Empties the kind, code and name together.
        ''' </summary>
        Public Sub Initialize()

            Me.BNR_KBN = ""
            Me.BNR_CD = ""
            Me.BNR_NM = ""

        End Sub
    End Structure
    ''' <summary> 事業マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypJigyou_Rec
        ''' <summary> 事業CD </summary>
        Dim JIGYOU_CD As String
        ''' <summary> 事業名称 </summary>
        Dim JIGYOU_NM As String
        ''' <summary> 事業名 </summary>
        Dim JIGYOU_RM As String

        ''' <summary>
        ''' Clears code and both names.
        ''' </summary>
        Public Sub Initialize()

            Me.JIGYOU_CD = ""
            Me.JIGYOU_NM = ""
            Me.JIGYOU_RM = ""

        End Sub
    End Structure
    ''' <summary> 部課マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypBuka_Rec
        ''' <summary> 部課CD </summary>
        Dim BUKA_CD As String
        ''' <summary> 部課制略 </summary>
        Dim BUKA_NM As String
        ''' <summary> 部課名称 </summary>
        Dim BUKA_RM As String
        ''' <summary> 事業CD </summary>
        Dim JIGYOU_CD As String

        Public Sub Initialize()

            ' Assigns in a different order from the declarations; each assignment is independent,
            ' so the order has no effect.
            Me.BUKA_CD = ""
            Me.BUKA_RM = ""
            Me.BUKA_NM = ""
            Me.JIGYOU_CD = ""

        End Sub
    End Structure

    ''' <summary> 通貨マスタから読み込み </summary>
    ''' <remarks></remarks>
    Public Structure gtypTuka_Rec
        ''' <summary> 通貨CD </summary>
        Dim TUKA_CD As String
        ''' <summary> 通貨名 </summary>
        Dim TUKA_NM As String
        ''' <summary> 通貨記号 </summary>
        Dim TUKA_KIGO As String
        ''' <summary> 単価小数桁 </summary>
        Dim TANKA_KETA As Integer
        ''' <summary> 金額小数桁 </summary>
        Dim KIN_KETA As Integer
        ''' <summary> レート </summary>
        Dim RATE As Decimal

        ''' <summary>
        ''' Zeroes both digit counts and RATE; a Decimal division by RATE on a cleared record throws
        ''' DivideByZeroException.
        ''' </summary>
        Public Sub Initialize()

            Me.TUKA_CD = ""
            Me.TUKA_NM = ""
            Me.TUKA_KIGO = ""
            Me.TANKA_KETA = 0
            Me.KIN_KETA = 0
            Me.RATE = 0

        End Sub
    End Structure
#End Region

#Region "列挙体宣言"
    '2019/02/26 会計との拡張性の為 START 
    Public Enum FK02Hin_TaisyoParam As Integer
        ''' <summary>一般品</summary>
        IppanHin = 1
        ''' <summary>完成品等</summary>
        KanseiHin = 2
        ''' <summary>セット品</summary>
        SetHin = 4
    End Enum
    '2019/02/26 会計との拡張性の為 END 
    Public Enum FK02Mode As Integer
        ''' <summary>
        ''' Only Toksk and Toksk_2 have explicit values; each later member takes the previous value
        ''' plus one, so Seqsk is 2, Hin 9, Tanto 12, TokskBnr1 17, HinBnr1 27, Tuka 35 and
        ''' MitTekiyo 37. Inserting a member anywhere but the end shifts every later value and
        ''' breaks any number already stored or compared.
        ''' </summary>
        Toksk = 0
        Toksk_2 = 1
        Seqsk
        Sirsk
        Sihsk
        Nounyu
        Chokuso
        Unsou
        Soufu
        Hin
        Tekiyou
        Koza
        Tanto
        Buka
        Jigyou
        Souko
        Tiku
        ''' <summary>
        ''' The five TokskBnr, five SirskBnr and six HinBnr members run consecutively, at 17 to 21,
        ''' 22 to 26 and 27 to 32, so a numbered member equals the first of its run plus an offset.
        ''' </summary>
        TokskBnr1
        TokskBnr2
        TokskBnr3
        TokskBnr4
        TokskBnr5
        SirskBnr1
        SirskBnr2
        SirskBnr3
        SirskBnr4
        SirskBnr5
        HinBnr1
        HinBnr2
        HinBnr3
        HinBnr4
        HinBnr5
        HinBnr6
        SoukoBnr
        Kaisyu
        Tuka    'ADD 2016.11.28
        Busyo
        MitTekiyo
    End Enum
    ''' <summary>
    ''' Values start at 1, so a variable of this enum left at its default of 0 matches neither Uti
    ''' nor Soto.
    ''' </summary>
    Public Enum FK02GaikokuParam As Integer
        Uti = 1
        Soto = 2
    End Enum
    'MOD 2016.03.30
    Public Enum FK02Siyokbn As Integer
        ''' <summary>
        ''' SiyoAll is 0 and the rest count up: SiyoOn 1, SiyoOff 2, SiyoOnTeisi 3, so a variable
        ''' that is never assigned defaults to SiyoAll.
        ''' </summary>
        SiyoAll = 0
        SiyoOn
        SiyoOff
        '2017/04/11 使用可能(停止中除く)を追加
        '使用可、不可ロジックは同じ
        SiyoOnTeisi
    End Enum
    ''' <summary>
    ''' As with FK02GaikokuParam, 0 is not a member, so a default value matches neither Normal nor
    ''' Syokeihi.
    ''' </summary>
    Public Enum FK02Hin_SyokeihiParam As Integer
        Normal = 1
        Syokeihi = 2
    End Enum

#End Region

End Module
