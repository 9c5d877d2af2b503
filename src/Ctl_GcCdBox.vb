' Turns a GcTextBox into a code entry field tied to one lookup master, chosen through
' orgTargetMaster, which also sets the allowed length, format and IME mode. On Validating, when
' the text differs from the last checked value, CdCheck looks the code up through FK02, may
' rewrite the text to the record's code, and fills the optional labels and the m_Rm, m_Nm1 and
' m_Nm2 fields. A space key press or the drop-down button runs ShowSansyo instead, which opens
' FK02's interactive search and raises SansyoSelected when a record is picked. Enter, Leave and
' ReadOnlyChanged switch between three color pairs read from CtlDef.
Imports GrapeCity.Win.Editors
Imports System.ComponentModel

Public Class Ctl_GcCdBox
    Inherits GrapeCity.Win.Editors.GcTextBox

    ''' <summary>
    ''' Color pairs loaded from CtlDef by initializeCdBox. The focus pair is applied on Enter, and
    ''' also when ReadOnly is turned off while the box has focus. The unfocus pair is applied on
    ''' Leave, or when ReadOnly is turned off without focus. The locked pair is applied whenever
    ''' ReadOnly becomes True.
    ''' </summary>
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color
    ''' <summary>
    ''' Holds the text as it was when CdCheck last started, before any rewrite to the record's code.
    ''' ShowSansyo does not update it, so after a reference pick it still holds the value from the
    ''' last check.
    ''' </summary>
    Public m_PreCheckCd As String
    ''' <summary>
    ''' One record field per master type, each filled from the matching FK02 global right after a
    ''' search. Only the field for the current orgTargetMaster is refreshed, so the others keep
    ''' whatever an earlier target left in them. Seqsk is declared with the Toksk record type and
    ''' Sihsk with the Sirsk type.
    ''' </summary>
    Public usrToksk As FK02.gtypToksk_Rec                               '得意先マスタ(構造体)
    Public usrSeqsk As FK02.gtypToksk_Rec                               '請求先マスタ(構造体)
    Public usrSirsk As FK02.gtypSirsk_Rec                               '仕入先マスタ(構造体)
    Public usrSihsk As FK02.gtypSirsk_Rec                               '支払先マスタ(構造体)
    Public usrNounyu As FK02.gtypNounyu_Rec                             '納入先マスタ(構造体)
    Public usrChokuso As FK02.gtypChokuso_Rec                           '直送先マスタ(構造体)
    Public usrUnsou As FK02.gtypUnsou_Rec                               '運送会社マスタ(構造体)
    Public usrSoufu As FK02.gtypSoufu_Rec                               '送付先マスタ(構造体)
    Public usrHin As FK02.gtypHin_Rec                                   '品名マスタ(構造体)
    Public usrTekiyou As FK02.gtypTekiyou_Rec                           '摘要マスタ(構造体)
    Public usrKoza As FK02.gtypKoza_Rec                                 '口座マスタ(構造体)
    Public usrTanto As FK02.gtypTanto_Rec                               '担当者マスタ(構造体)
    Public usrBuka As FK02.gtypBuka_Rec                                 '部課マスタ(構造体)
    Public usrSouko As FK02.gtypSouko_Rec                               '倉庫マスタ(構造体)
    Public usrJigyou As FK02.gtypJigyou_Rec                             '事業マスタ(構造体)
    ''' <summary>
    ''' Tiku and all the analysis-style masters below share the gtypBnr_Rec layout, so their
    ''' branches in CdCheck and ShowSansyo all read BNR_CD and BNR_NM.
    ''' </summary>
    Public usrTiku As FK02.gtypBnr_Rec                                  '地区マスタ(構造体)
    Public usrTokskBnr As FK02.gtypBnr_Rec                              '得意先分析マスタ01-05(構造体)
    Public usrSirskBnr As FK02.gtypBnr_Rec                              '仕入先分析マスタ01-05(構造体)
    Public usrHinBnr As FK02.gtypBnr_Rec                                '品名分析マスタ01-06(構造体)
    Public usrSoukoBnr As FK02.gtypBnr_Rec                              '倉庫分析マスタ(構造体)
    Public usrKaisyu As FK02.gtypBnr_Rec                                '回収条件マスタ(構造体)
    Public usrTuka As FK02.gtypTuka_Rec                                 '通貨マスタ(構造体)
    Public usrBusyo As FK02.gtypBnr_Rec                                 '部所マスタ(構造体)
    Public usrMitTekiyo As FK02.gtypBnr_Rec                             '見積適用マスタ(構造体)

    ''' <summary>
    ''' Names of the last looked-up record, public for callers. CdCheck stores trimmed values,
    ''' ShowSansyo stores them as the record holds them, and Enter empties all three when the box is
    ''' read-only. Which record column lands in each depends on the master type. For masters with a
    ''' single name column, m_Rm and m_Nm1 hold the same name.
    ''' </summary>
    Public m_Rm As String
    Public m_Nm1 As String
    Public m_Nm2 As String

    Public m_JigyouCd As String

    ''' <summary>
    ''' Flags passed straight into FK02 searches. m_KouseiCheckOn goes to both Hin lookups, and
    ''' m_GaikokuCheckOn goes to the Toksk, Seqsk, Sirsk and Sihsk lookups. The two Lock values are
    ''' passed only by ShowSansyo; CdCheck passes 0 in their place. initializeCdBox sets all four to
    ''' 0.
    ''' </summary>
    Public m_KouseiCheckOn As Integer
    Public m_KouseiLockOn As Integer
    Public m_GaikokuCheckOn As Integer
    Public m_GaikokuLockOn As Integer
    ''' <summary>
    ''' When True, a reference search on a Toksk box opens the Seqsk search, and one on a Sirsk box
    ''' opens the Sihsk search. The result is moved into the Toksk or Sirsk global, so the rest of
    ''' the branch runs unchanged. CdCheck ignores this flag.
    ''' </summary>
    Public m_SeqSansyoGamen As Boolean = False

#Region "Labelの設定"
    ''' <summary>
    ''' マスタータイプ列挙体
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CdBoxMstType
        ''' <summary>
        ''' Toksk is the first value and the one initializeCdBox selects, so a box with no designer
        ''' setting behaves as a Toksk box. Each value is handled in SubChangeCdBoxMstType, CdCheck
        ''' and ShowSansyo. The numbered Bnr values share one case per group and differ only in the
        ''' group string passed to the search.
        ''' </summary>
        Toksk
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
        ''' The digit in each numbered Bnr name is the string passed as the first argument of the
        ''' matching FK02 search; for example, HinBnr3 sends "3" and TokskBnr1 sends "1".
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
        Tuka
        Busyo
        MitTekiyo
    End Enum

    ''' <summary>
    ''' Label for the short-name column in most masters. For Unsou, Koza, Tiku and the Bnr-style
    ''' types it gets the same name as the Nm1 label, and for Tuka it gets TUKA_KIGO. The Tekiyou
    ''' branches never write it. Every write is guarded by a Nothing check, so a form may leave this
    ''' label unset.
    ''' </summary>
    Protected m_RmLbl As System.Windows.Forms.Label
    ''' <summary>
    ''' Label for the main name column. In ShowSansyo the Tiku, numbered Bnr, SoukoBnr and Kaisyu
    ''' branches leave it untouched, while CdCheck fills it for those masters with BNR_NM.
    ''' </summary>
    Protected m_Nm1Lbl As System.Windows.Forms.Label
    ''' <summary>
    ''' Label written only for masters with a second name column: Toksk, Seqsk, Sirsk, Sihsk,
    ''' Nounyu, Chokuso, Soufu, Hin and Tekiyou. Every other branch leaves its text as it was, even
    ''' when the target master changes.
    ''' </summary>
    Protected m_Nm2Lbl As System.Windows.Forms.Label
    Protected m_KrmLbl As System.Windows.Forms.Label

    ''' <summary>
    ''' 略名ラベル
    ''' </summary>
    ''' <remarks></remarks>
    <Category("初期設定"), Description("略名ラベル"), Browsable(True)>
    Public Property orgLabelRm As System.Windows.Forms.Label
        Get
            orgLabelRm = m_RmLbl
        End Get
        Set(ByVal Value As System.Windows.Forms.Label)
            m_RmLbl = Value
        End Set
    End Property

    ''' <summary>
    ''' 名称１ラベル
    ''' </summary>
    ''' <remarks></remarks>
    <Category("初期設定"), Description("名称１ラベル"), Browsable(True)>
    Public Property orgLabelNm1 As System.Windows.Forms.Label
        Get
            orgLabelNm1 = m_Nm1Lbl
        End Get
        Set(ByVal Value As System.Windows.Forms.Label)
            m_Nm1Lbl = Value
        End Set
    End Property

    ''' <summary>
    ''' 名称２ラベル
    ''' </summary>
    ''' <remarks></remarks>
    <Category("初期設定"), Description("名称２ラベル"), Browsable(True)>
    Public Property orgLabelNm2 As System.Windows.Forms.Label
        Get
            orgLabelNm2 = m_Nm2Lbl
        End Get
        Set(ByVal Value As System.Windows.Forms.Label)
            m_Nm2Lbl = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' 対象マスタータイプ
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_TargetMaster As CdBoxMstType
    ''' <summary>
    ''' Assigning this property is the only path that resets m_PreVal. Setting m_TargetMaster
    ''' directly, as initializeCdBox does, changes the formatting only when SubChangeCdBoxMstType is
    ''' also called.
    ''' </summary>
    <Category("初期設定"), Description("対象マスタータイプ"), Browsable(True)>
    Public Property orgTargetMaster() As CdBoxMstType
        Get
            orgTargetMaster = m_TargetMaster
        End Get
        Set(ByVal value As CdBoxMstType)
            m_TargetMaster = value
            ' A run of half-width single quotes. The TextChanging handler rejects any edit whose
            ' result contains that character, so typed text should not equal this value, and the
            ' next Validating runs CdCheck even when the text itself did not change.
            Me.m_PreVal = "''''''''''''''''''''"
            ' Applies the new length, format and IME mode at once. The text already in the box is
            ' kept as it is and is not trimmed or validated here; that waits for the forced check
            ' on the next Validating.
            SubChangeCdBoxMstType()
        End Set
    End Property

    ''' <summary>
    ''' 妥当性チェックを行う
    ''' </summary>
    ''' <remarks>初期値あり</remarks>
    Protected m_NeedValidCheck As Boolean
    ''' <summary>
    ''' When False, Validating skips CdCheck altogether. The labels and name fields then change only
    ''' through ShowSansyo or through caller code. initializeCdBox sets this to True.
    ''' </summary>
    <Category("初期設定"), Description("妥当性チェックを行う"), Browsable(True)>
    Public Property orgNeedValidCheck() As Boolean
        Get
            orgNeedValidCheck = m_NeedValidCheck
        End Get
        Set(ByVal Value As Boolean)
            m_NeedValidCheck = Value
        End Set
    End Property

    ''' <summary>
    ''' コードが見つからない場合は"全クリア"
    ''' </summary>
    ''' <remarks>初期値あり</remarks>
    Protected m_InvalidCdClear As Boolean
    ''' <summary>
    ''' Read only inside CdCheck, in the test Not (res = 15 And Not m_InvalidCdClear). With the
    ''' default True, the text is always rewritten to the record's code when they differ. With
    ''' False, a search result of 15 leaves the typed text alone, while the labels and name fields
    ''' are still refreshed from the record.
    ''' </summary>
    <Category("初期設定"), Description("コードが見つからない場合は全クリア"), Browsable(True)>
    Public Property orgInvalidCdClear() As Boolean
        Get
            orgInvalidCdClear = m_InvalidCdClear
        End Get
        Set(ByVal Value As Boolean)
            m_InvalidCdClear = Value
        End Set
    End Property

    ''' <summary>
    ''' （手動で）空白キー／E4キーを押されたら参照画面を開く
    ''' </summary>
    ''' <remarks>初期値あり</remarks>
    Protected m_NeedKeyDownSansyo As Boolean
    ''' <summary>
    ''' Checked only by the KeyPress handler for the two space characters. The drop-down button path
    ''' in DropDownOpening calls ShowSansyo whatever this is set to. initializeCdBox sets it to
    ''' True.
    ''' </summary>
    <Category("初期設定"), Description("（手動で）空白キー／E4キーを押されたら参照画面を開く"), Browsable(True)>
    Public Property orgNeedKeyDownSansyo() As Boolean
        Get
            orgNeedKeyDownSansyo = m_NeedKeyDownSansyo
        End Get
        Set(ByVal Value As Boolean)
            m_NeedKeyDownSansyo = Value
        End Set
    End Property

    ''' <summary>
    ''' 使用区分
    ''' </summary>
    ''' <remarks>初期値あり</remarks>
    Protected m_SiyoFlg As FK02.FK02Siyokbn
    ''' <summary>
    ''' Passed as the usage argument to every FK02 search that takes one, except the Koza lookup in
    ''' CdCheck, which always passes SiyoAll. initializeCdBox sets it to SiyoAll.
    ''' </summary>
    <Category("初期設定"), Description("使用区分"), Browsable(True)>
    Public Property orgSiyoFlg() As FK02.FK02Siyokbn
        Get
            orgSiyoFlg = m_SiyoFlg
        End Get
        Set(ByVal Value As FK02.FK02Siyokbn)
            m_SiyoFlg = Value
        End Set
    End Property

    ''' <summary>
    ''' 在庫やﾁｪｯｸするものかどうか
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ZaikoYou As Boolean
    ''' <summary>
    ''' Only the Hin lookups read this. True sends 1 and False sends 0 as the seventh search
    ''' argument: in CdCheck through zaikoYoukbn, and in ShowSansyo through two otherwise identical
    ''' calls.
    ''' </summary>
    <Category("初期設定"), Description("在庫やﾁｪｯｸするかどうか"), Browsable(True)>
    Public Property orgNeedZaikoYou() As Boolean
        Get
            orgNeedZaikoYou = m_ZaikoYou
        End Get
        Set(ByVal Value As Boolean)
            m_ZaikoYou = Value
        End Set
    End Property

    ''' <summary>
    ''' The text left by the last CdCheck run from Validating, after any rewrite; Validating
    ''' compares against it to skip repeat lookups. It is set to the quote sentinel whenever
    ''' orgTargetMaster is assigned.
    ''' </summary>
    Protected m_PreVal As String
    Protected m_SansyoSelected As Boolean

    ''' <summary>
    ''' SideButtons is emptied first, so the box ends up with only the one drop-down button
    ''' added in initializeCdBox.
    ''' </summary>
    Public Sub New()

        MyBase.New

        Me.SideButtons.Clear()
        Call initializeCdBox()

    End Sub

    '2015/1/7 DLL運用テスト
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Unlike the parameterless constructor, this overload does not clear SideButtons before
        ' initializeCdBox adds the drop-down button. Any side buttons present after the base
        ' constructor therefore stay alongside it.
        MyBase.New()

        Call initializeCdBox()

    End Sub

    ''' <summary>
    ''' Shared setup for both constructors. It loads the colors, selects Toksk and its formatting,
    ''' sets editor behavior, adds the drop-down button whose opening DropDownOpening intercepts,
    ''' and writes the option defaults. m_TargetMaster is assigned directly rather than through
    ''' orgTargetMaster, so m_PreVal is not set to the quote sentinel here.
    ''' </summary>
    Private Sub initializeCdBox()
        '色の設定をマスターより取得
        m_fucusForeColor = CtlDef.fucusForeColor
        m_fucusBackColor = CtlDef.fucusBackColor
        m_unfucusForeColor = CtlDef.unfucusForeColor
        m_unfucusBackColor = CtlDef.unfucusBackColor
        m_lockedForeColor = CtlDef.lockedForeColor
        m_lockedBackColor = CtlDef.lockedBackColor

        m_TargetMaster = CdBoxMstType.Toksk
        SubChangeCdBoxMstType()

        Me.Height = 19
        Me.HighlightText = True
        Me.ContentAlignment = ContentAlignment.MiddleLeft
        ' Spaces are kept out of the text. The KeyPress handler also marks space presses as
        ' handled after it runs the reference search.
        Me.AllowSpace = AllowSpace.None
        ' Every MaxLength chosen in SubChangeCdBoxMstType is therefore a byte count, not a
        ' character count. A 4-byte Tanto code fits four single-byte characters but fewer
        ' characters that take more than one byte each.
        Me.MaxLengthUnit = LengthUnit.Byte
        Me.Ellipsis = EllipsisMode.EllipsisEnd
        Me.AcceptsCrLf = CrLfMode.Cut

        ' The single side button this method adds. DropDownOpening cancels its drop-down every
        ' time and turns the press into an F4 reference search.
        Me.SideButtons.Add(New GrapeCity.Win.Editors.DropDownButton())

        Me.FlatStyle = FlatStyleEx.Popup

        ' Defaults that the designer-visible properties can override: validation on, rewrite on
        ' every check, the space key opens the reference search, the usage filter is SiyoAll, and
        ' the Zaiko option is off.
        m_NeedValidCheck = True
        m_InvalidCdClear = True
        m_NeedKeyDownSansyo = True
        m_SiyoFlg = FK02.FK02Siyokbn.SiyoAll
        m_ZaikoYou = False
        m_KouseiCheckOn = 0
        m_KouseiLockOn = 0
        m_GaikokuCheckOn = 0
        m_GaikokuLockOn = 0
    End Sub

    ''' <summary>
    ''' フォーマットなど初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub SubChangeCdBoxMstType()

        ' Per-master input rules. Toksk, Seqsk, Sirsk, Sihsk, Nounyu, Chokuso, Unsou, Soufu and
        ' Hin allow 14 bytes. Tekiyou, Koza and Busyo allow 7, Tuka and MitTekiyo 3, and Jigyou 2.
        ' Every other master allows 4.
        Select Case m_TargetMaster
            Case CdBoxMstType.Toksk, CdBoxMstType.Seqsk
                Me.MaxLength = 14
                ' The 14-byte code masters other than Unsou and Soufu take both Format and ImeMode
                ' from FK01.gusrEditerCharSet_MstCd, so one shared setting governs which
                ' characters they accept.
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Sirsk, CdBoxMstType.Sihsk
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Nounyu
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Chokuso
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Unsou
                Me.MaxLength = 14
                ' Unsou and Soufu share the 14-byte length but turn the IME off and use the fixed
                ' "Aa9" format, the same one Tekiyou and Koza use. Every master from Tanto onward
                ' uses "Aa9#" instead.
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"
            Case CdBoxMstType.Soufu
                Me.MaxLength = 14
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"
            Case CdBoxMstType.Hin
                Me.MaxLength = 14
                Me.Format = FK01.gusrEditerCharSet_MstCd.Format
                Me.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            Case CdBoxMstType.Tekiyou
                Me.MaxLength = 7
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"
            Case CdBoxMstType.Koza
                Me.MaxLength = 7
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"
            Case CdBoxMstType.Tanto
                ' The short-code masters from Tanto through Kaisyu all allow 4 bytes, except
                ' Jigyou, which allows only 2.
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Buka
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Jigyou
                Me.MaxLength = 2
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Souko
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Tiku
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.TokskBnr1, CdBoxMstType.TokskBnr2, CdBoxMstType.TokskBnr3, CdBoxMstType.TokskBnr4, CdBoxMstType.TokskBnr5
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.SirskBnr1, CdBoxMstType.SirskBnr2, CdBoxMstType.SirskBnr3, CdBoxMstType.SirskBnr4, CdBoxMstType.SirskBnr5
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3, CdBoxMstType.HinBnr4, CdBoxMstType.HinBnr5, CdBoxMstType.HinBnr6
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.SoukoBnr
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Kaisyu
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Tuka
                Me.MaxLength = 3
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.Busyo
                Me.MaxLength = 7
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
            Case CdBoxMstType.MitTekiyo
                Me.MaxLength = 3
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"
        End Select

    End Sub

    ''' <summary>
    ''' コードチェック
    ''' </summary>
    ''' <remarks></remarks>
    Sub CdCheck()
        ' Non-interactive lookup run from Validating. It searches the current master for the text
        ' with the interactive flag False, then takes the record FK02 leaves in its matching
        ' global. The search result only decides whether the text may be rewritten; the labels and
        ' m_Rm, m_Nm1 and m_Nm2 are always refreshed from whatever the global holds afterwards.
        ' Values are trimmed before use here, unlike in ShowSansyo.
        Dim res As Integer

        ' Saved before any branch can rewrite the text, so it keeps exactly what the user left in
        ' the box.
        m_PreCheckCd = Me.Text

        Select Case m_TargetMaster
            Case CdBoxMstType.Toksk
                ' The Jigyou argument is always empty in this check, here and in the Seqsk, Sirsk,
                ' Sihsk, Nounyu, Chokuso, Hin and Souko branches. ShowSansyo passes the code
                ' chosen from FK01's settings in these same positions.
                res = FK02.FK02_Search_Toksk(Me.Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)
                usrToksk = FK02.gusrFK02_Toksk
                With usrToksk
                    ' Worked cases of the guard. With res 15 and m_InvalidCdClear False, Not (True
                    ' And True) is False, so the text is kept. With res 15 and m_InvalidCdClear
                    ' True, Not (True And False) is True. With any other res, Not (False And ...)
                    ' is True. In both of those cases the text is replaced whenever it differs.
                    ' The same guard repeats in every branch below.
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        ' Both sides are trimmed, so padding spaces do not count as a difference:
                        ' typed "A1" and a record code "A1  " compare equal, and the text is left
                        ' untouched. Modified is raised before the assignment, so callers see the
                        ' rewrite as an edit.
                        If Me.Text.Trim <> .TOKSK_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.TOKSK_CD)
                        End If
                    End If
                    ' The labels are written even when the guard kept the typed text. In that case
                    ' they show the record FK02 returned rather than anything matching the typed
                    ' code.
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.TOKSK_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.TOKSK_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.TOKSK_NM2)
                    End If
                    ' These three fields are overwritten on every check of a Toksk box, so callers
                    ' can read the trimmed names without wiring any label.
                    m_Rm = Trim(.TOKSK_RM)
                    m_Nm1 = Trim(.TOKSK_NM1)
                    m_Nm2 = Trim(.TOKSK_NM2)
                End With
            Case CdBoxMstType.Seqsk
                ' Same steps as the Toksk branch, run against the Seqsk search and its global,
                ' reading the SEQSK_ columns of the record.
                res = FK02.FK02_Search_Seqsk(Me.Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)
                usrSeqsk = FK02.gusrFK02_Seqsk
                With usrSeqsk
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .SEQSK_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.SEQSK_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.SEQSK_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.SEQSK_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.SEQSK_NM2)
                    End If
                    m_Rm = Trim(.SEQSK_RM)
                    m_Nm1 = Trim(.SEQSK_NM1)
                    m_Nm2 = Trim(.SEQSK_NM2)
                End With
            Case CdBoxMstType.Sirsk
                ' Same steps for Sirsk, passing m_GaikokuCheckOn with 0 as the last argument, as
                ' in the Toksk branch.
                res = FK02.FK02_Search_Sirsk(Me.Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)
                usrSirsk = FK02.gusrFK02_Sirsk
                With usrSirsk
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .SIRSK_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.SIRSK_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.SIRSK_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.SIRSK_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.SIRSK_NM2)
                    End If
                    m_Rm = Trim(.SIRSK_RM)
                    m_Nm1 = Trim(.SIRSK_NM1)
                    m_Nm2 = Trim(.SIRSK_NM2)
                End With
            Case CdBoxMstType.Sihsk
                res = FK02.FK02_Search_Sihsk(Me.Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)
                usrSihsk = FK02.gusrFK02_Sihsk
                With usrSihsk
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .SIHSK_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.SIHSK_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.SIHSK_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.SIHSK_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.SIHSK_NM2)
                    End If
                    m_Rm = Trim(.SIHSK_RM)
                    m_Nm1 = Trim(.SIHSK_NM1)
                    m_Nm2 = Trim(.SIHSK_NM2)
                End With
            Case CdBoxMstType.Nounyu
                ' The Nounyu and Chokuso searches take an empty first argument and put the code
                ' second; their last argument stays empty in this check.
                res = FK02.FK02_Search_Nounyusaki("", Me.Text, False, m_SiyoFlg, "")
                usrNounyu = FK02.gusrFK02_Nounyu
                With usrNounyu
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .NOUNYU_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.NOUNYU_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.NOUNYU_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.NOUNYU_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.NOUNYU_NM2)
                    End If
                    m_Rm = Trim(.NOUNYU_RM)
                    m_Nm1 = Trim(.NOUNYU_NM1)
                    m_Nm2 = Trim(.NOUNYU_NM2)
                End With
            Case CdBoxMstType.Chokuso
                res = FK02.FK02_Search_Chokuso("", Me.Text, False, m_SiyoFlg, "")
                usrChokuso = FK02.gusrFK02_Chokuso
                With usrChokuso
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .CHOKUSO_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.CHOKUSO_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.CHOKUSO_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.CHOKUSO_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.CHOKUSO_NM2)
                    End If
                    m_Rm = Trim(.CHOKUSO_RM)
                    m_Nm1 = Trim(.CHOKUSO_NM1)
                    m_Nm2 = Trim(.CHOKUSO_NM2)
                End With
            Case CdBoxMstType.Unsou
                ' The Unsou and Soufu searches take only the code, the interactive flag and
                ' orgSiyoFlg.
                res = FK02.FK02_Search_Unsou(Me.Text, False, m_SiyoFlg)
                usrUnsou = FK02.gusrFK02_Unsou
                With usrUnsou
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .UNSOU_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.UNSOU_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.UNSOU_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.UNSOU_NM)
                    End If
                    ' m_Rm and m_Nm1 both take the name, as in ShowSansyo; m_Nm2 is not written.
                    m_Rm = Trim(.UNSOU_NM)
                    m_Nm1 = Trim(.UNSOU_NM)
                End With
            Case CdBoxMstType.Soufu
                res = FK02.FK02_Search_Soufu(Me.Text, False, m_SiyoFlg)
                usrSoufu = FK02.gusrFK02_Soufu
                With usrSoufu
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .SOUFU_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.SOUFU_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.SOUFU_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.SOUFU_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.SOUFU_NM2)
                    End If
                    m_Rm = Trim(.SOUFU_RM)
                    m_Nm1 = Trim(.SOUFU_NM1)
                    m_Nm2 = Trim(.SOUFU_NM2)
                End With
            Case CdBoxMstType.Hin
                ' Turns the orgNeedZaikoYou Boolean into the 1 or 0 passed as the seventh argument
                ' of the Hin search.
                Dim zaikoYoukbn As Integer
                If m_ZaikoYou Then
                    zaikoYoukbn = 1
                Else
                    zaikoYoukbn = 0
                End If
                ' Only m_KouseiCheckOn is passed. The position that ShowSansyo fills with
                ' m_KouseiLockOn gets 0 here, and the Jigyou argument is empty.
                res = FK02.FK02_Search_Hin(Me.Text, False, m_SiyoFlg, "", "", "", zaikoYoukbn, m_KouseiCheckOn, 0, "", 0, 0)

                usrHin = FK02.gusrFK02_Hin
                With usrHin
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .HIN_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.HIN_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.HIN_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.HIN_NM)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.HIN_NM2)
                    End If
                    m_Rm = Trim(.HIN_RM)
                    m_Nm1 = Trim(.HIN_NM)
                    m_Nm2 = Trim(.HIN_NM2)
                End With
            Case CdBoxMstType.Tekiyou
                ' Tekiyou has no short-name column. The Rm label is not written and m_Rm is set to
                ' an empty string, while both name labels are filled.
                res = FK02.FK02_Search_Tekiyou(Me.Text, False)
                usrTekiyou = FK02.gusrFK02_Tekiyou
                With usrTekiyou
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .TEKI_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.TEKI_CD)
                        End If
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.TEKI_NM1)
                    End If
                    If Not (m_Nm2Lbl Is Nothing) Then
                        m_Nm2Lbl.Text = Trim(.TEKI_NM2)
                    End If
                    m_Rm = ""
                    m_Nm1 = Trim(.TEKI_NM1)
                    m_Nm2 = Trim(.TEKI_NM2)
                End With
            Case CdBoxMstType.Koza
                ' The usage argument is fixed at SiyoAll here, regardless of orgSiyoFlg, while
                ' ShowSansyo passes orgSiyoFlg. Koza has one name column, so m_Nm2 is cleared and
                ' the Nm2 label is left alone.
                res = FK02.FK02_Search_Koza(Me.Text, False, FK02.FK02Siyokbn.SiyoAll)
                usrKoza = FK02.gusrFK02_Koza
                With usrKoza
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .KOZA_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.KOZA_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.KOZA_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.KOZA_NM)
                    End If
                    m_Rm = Trim(.KOZA_NM)
                    m_Nm1 = Trim(.KOZA_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Tanto
                ' Tanto, Buka, Jigyou and Souko have a short name and a name but no second name.
                ' CdCheck clears m_Nm2 for them and leaves the Nm2 label untouched.
                res = FK02.FK02_Search_Tanto(Me.Text, False, m_SiyoFlg, "", "")
                usrTanto = FK02.gusrFK02_Tanto
                With usrTanto
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .TAN_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.TAN_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.TAN_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.TAN_NM)
                    End If
                    m_Rm = Trim(.TAN_RM)
                    m_Nm1 = Trim(.TAN_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Buka
                ' The Buka search takes the code, the interactive flag and an empty third
                ' argument; ShowSansyo passes the same empty value.
                res = FK02.FK02_Search_Buka(Me.Text, False, "")
                usrBuka = FK02.gusrFK02_Buka
                With usrBuka
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BUKA_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BUKA_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BUKA_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BUKA_NM)
                    End If
                    m_Rm = Trim(.BUKA_RM)
                    m_Nm1 = Trim(.BUKA_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Jigyou
                res = FK02.FK02_Search_Jigyou(Me.Text, False)
                usrJigyou = FK02.gusrFK02_Jigyou
                With usrJigyou
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .JIGYOU_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.JIGYOU_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.JIGYOU_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.JIGYOU_NM)
                    End If
                    m_Rm = Trim(.JIGYOU_RM)
                    m_Nm1 = Trim(.JIGYOU_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Souko
                res = FK02.FK02_Search_Souko(Me.Text, False, m_SiyoFlg, "")
                usrSouko = FK02.gusrFK02_Souko
                With usrSouko
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .SOUKO_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.SOUKO_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.SOUKO_RM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.SOUKO_NM)
                    End If
                    m_Rm = Trim(.SOUKO_RM)
                    m_Nm1 = Trim(.SOUKO_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Tiku
                ' Tiku and the Bnr-style masters below have only BNR_NM, which CdCheck writes to
                ' both m_Rm and m_Nm1 and to both labels.
                res = FK02.FK02_Search_Tiku(Me.Text, False)
                usrTiku = FK02.gusrFK02_Tiku
                With usrTiku
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.TokskBnr1, CdBoxMstType.TokskBnr2, CdBoxMstType.TokskBnr3, CdBoxMstType.TokskBnr4, CdBoxMstType.TokskBnr5
                ' The inner Select only picks the group string; the outer case guarantees that one
                ' of its five cases runs, so res is always assigned. All five TokskBnr values then
                ' share the same global record and the same field handling.
                Select Case m_TargetMaster
                    Case CdBoxMstType.TokskBnr1
                        res = FK02.FK02_Search_TokskBnr("1", Me.Text, False)
                    Case CdBoxMstType.TokskBnr2
                        res = FK02.FK02_Search_TokskBnr("2", Me.Text, False)
                    Case CdBoxMstType.TokskBnr3
                        res = FK02.FK02_Search_TokskBnr("3", Me.Text, False)
                    Case CdBoxMstType.TokskBnr4
                        res = FK02.FK02_Search_TokskBnr("4", Me.Text, False)
                    Case CdBoxMstType.TokskBnr5
                        res = FK02.FK02_Search_TokskBnr("5", Me.Text, False)
                End Select
                ' usrTokskBnr holds whichever TokskBnr group was searched last, so switching, for
                ' example, from TokskBnr1 to TokskBnr2 reuses the same field.
                usrTokskBnr = FK02.gusrFK02_TokskBnr
                With usrTokskBnr
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.SirskBnr1, CdBoxMstType.SirskBnr2, CdBoxMstType.SirskBnr3, CdBoxMstType.SirskBnr4, CdBoxMstType.SirskBnr5
                ' Same pattern for the five SirskBnr groups, each sending its digit as the group
                ' string.
                Select Case m_TargetMaster
                    Case CdBoxMstType.SirskBnr1
                        res = FK02.FK02_Search_SirskBnr("1", Me.Text, False)
                    Case CdBoxMstType.SirskBnr2
                        res = FK02.FK02_Search_SirskBnr("2", Me.Text, False)
                    Case CdBoxMstType.SirskBnr3
                        res = FK02.FK02_Search_SirskBnr("3", Me.Text, False)
                    Case CdBoxMstType.SirskBnr4
                        res = FK02.FK02_Search_SirskBnr("4", Me.Text, False)
                    Case CdBoxMstType.SirskBnr5
                        res = FK02.FK02_Search_SirskBnr("5", Me.Text, False)
                End Select
                usrSirskBnr = FK02.gusrFK02_SirskBnr
                With usrSirskBnr
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3, CdBoxMstType.HinBnr4, CdBoxMstType.HinBnr5, CdBoxMstType.HinBnr6
                ' Same pattern for the six HinBnr groups; HinBnr6 sends "6".
                Select Case m_TargetMaster
                    Case CdBoxMstType.HinBnr1
                        res = FK02.FK02_Search_HinBnr("1", Me.Text, False)
                    Case CdBoxMstType.HinBnr2
                        res = FK02.FK02_Search_HinBnr("2", Me.Text, False)
                    Case CdBoxMstType.HinBnr3
                        res = FK02.FK02_Search_HinBnr("3", Me.Text, False)
                    Case CdBoxMstType.HinBnr4
                        res = FK02.FK02_Search_HinBnr("4", Me.Text, False)
                    Case CdBoxMstType.HinBnr5
                        res = FK02.FK02_Search_HinBnr("5", Me.Text, False)
                    Case CdBoxMstType.HinBnr6
                        res = FK02.FK02_Search_HinBnr("6", Me.Text, False)
                End Select
                usrHinBnr = FK02.gusrFK02_HinBnr
                With usrHinBnr
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.SoukoBnr
                ' SoukoBnr, Kaisyu, Busyo and MitTekiyo each have their own search taking only the
                ' code and the interactive flag.
                res = FK02.FK02_Search_SoukoBnr(Me.Text, False)
                usrSoukoBnr = FK02.gusrFK02_SoukoBnr
                With usrSoukoBnr
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Kaisyu
                res = FK02.FK02_Search_Kaisyu(Me.Text, False)
                usrKaisyu = FK02.gusrFK02_Kaisyu
                With usrKaisyu
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Tuka
                ' The third argument is empty here, while ShowSansyo passes the current year and
                ' month. The Rm label and m_Rm get TUKA_KIGO rather than a short-name column.
                res = FK02.FK02_Search_Tuka(Me.Text, False, "")
                usrTuka = FK02.gusrFK02_Tuka
                With usrTuka
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .TUKA_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.TUKA_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.TUKA_KIGO)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.TUKA_NM)
                    End If
                    m_Rm = Trim(.TUKA_KIGO)
                    m_Nm1 = Trim(.TUKA_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.Busyo
                res = FK02.FK02_Search_Busyo(Me.Text, False)
                usrBusyo = FK02.gusrFK02_Busyo
                With usrBusyo
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            '口座マスタもTRIM入りのバージョンをコピー
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
            Case CdBoxMstType.MitTekiyo
                res = FK02.FK02_Search_MitTekiyo(Me.Text, False)
                usrMitTekiyo = FK02.gusrFK02_MitTekiyo
                With usrMitTekiyo
                    If Not (res = 15 And Not m_InvalidCdClear) Then
                        If Me.Text.Trim <> .BNR_CD.Trim Then
                            Me.Modified = True
                            Me.Text = Trim(.BNR_CD)
                        End If
                    End If
                    If Not (m_RmLbl Is Nothing) Then
                        m_RmLbl.Text = Trim(.BNR_NM)
                    End If
                    If Not (m_Nm1Lbl Is Nothing) Then
                        m_Nm1Lbl.Text = Trim(.BNR_NM)
                    End If
                    m_Rm = Trim(.BNR_NM)
                    m_Nm1 = Trim(.BNR_NM)
                    m_Nm2 = ""
                End With
        End Select
    End Sub


    ''' <summary>
    ''' Raised by ShowSansyo after a reference search returns 0. It carries the box text after the
    ''' record's code was written into it. CdCheck does not raise it, so a code resolved by typing
    ''' and leaving the box produces no event.
    ''' </summary>
    Public Event SansyoSelected(ByRef sender As Object, ByVal Cd As String)

    ''' <summary>
    ''' Public wrapper that lets code outside the class fire SansyoSelected with any code string,
    ''' since RaiseEvent only works inside the declaring class.
    ''' </summary>
    Sub RaiseEvent_SansyoSelected(ByVal PI_Cd As String)

        RaiseEvent SansyoSelected(Me, PI_Cd)

    End Sub

    ''' <summary>
    ''' Opens FK02's interactive search for the current master, seeded with the current text. On a
    ''' result of 0 it moves the chosen record into the box, the name fields and the labels, then
    ''' raises SansyoSelected. Only the Space and F4 key codes start a search; any other key returns
    ''' at once. Unlike CdCheck, it leaves m_PreVal and m_PreCheckCd alone and stores names
    ''' untrimmed in m_Rm, m_Nm1 and m_Nm2.
    ''' </summary>
    Public Sub ShowSansyo(ByVal e As KeyEventArgs)
        Dim res As Integer
        Dim JigyouCd As String
        ' A local flag, separate from the m_SansyoSelected field. Each branch sets it on a 0
        ' result, and it is read once after the Select to decide whether to raise the event.
        Dim SansyoSelected As Boolean = False
        ' Sampled before the text is rewritten. Each branch raises it to True when the chosen code
        ' differs from the text, then writes it back after the Text assignment. With Modified
        ' False and text "100", picking "100" leaves it False, while picking "200" makes it True.
        Dim Modified As Boolean = Me.Modified

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                '事業コードをグローバル変数でもっているのは、批次入力だけで、
                'すでに拡張キーボードが入っているが事業コード変更に対応していない
                '暫定対応
                If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.Nasi Then
                    ' With the Nasi setting no Jigyou filter is sent. Otherwise FK01.gstrInpJigyou
                    ' goes to every search below that takes one: Toksk, Seqsk, Sirsk, Sihsk,
                    ' Nounyu, Chokuso, Hin and Souko.
                    JigyouCd = ""
                Else
                    JigyouCd = FK01.gstrInpJigyou

                End If

                Select Case m_TargetMaster
                    Case CdBoxMstType.Toksk
                        ' With m_SeqSansyoGamen set, the Seqsk search runs instead, and on success
                        ' its record replaces FK02's Toksk global. The shared code below then
                        ' reads it through TOKSK_ fields into usrToksk, while usrSeqsk is not
                        ' updated.
                        If Not Me.m_SeqSansyoGamen Then
                            res = FK02.FK02_Search_Toksk(Me.Text, True, Me.m_SiyoFlg, JigyouCd, Me.m_GaikokuCheckOn, Me.m_GaikokuLockOn)
                        Else
                            res = FK02.FK02_Search_Seqsk(Me.Text, True, Me.m_SiyoFlg, JigyouCd, Me.m_GaikokuCheckOn, Me.m_GaikokuLockOn)

                            If res = 0 Then
                                FK02.gusrFK02_Toksk = FK02.gusrFK02_Seqsk
                            End If
                        End If
                        ' Only a result of 0 counts as a pick. For any other value, the text,
                        ' names and labels stay as they were and no event is raised.
                        If res = 0 Then
                            SansyoSelected = True

                            Me.usrToksk = FK02.gusrFK02_Toksk
                            With usrToksk
                                ' Compared without trimming, unlike CdCheck. A text "A1" against a
                                ' record code "A1  " counts as different and marks the box
                                ' modified.
                                If Not (Me.Text = .TOKSK_CD) Then
                                    Modified = True
                                End If
                                ' The code goes into Text untrimmed, while the labels below
                                ' receive trimmed values. Validating later compares this text
                                ' against m_PreVal, which ShowSansyo does not update.
                                Me.Text = .TOKSK_CD
                                m_Rm = .TOKSK_RM
                                m_Nm1 = .TOKSK_NM1
                                m_Nm2 = .TOKSK_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.TOKSK_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.TOKSK_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.TOKSK_NM2)
                                End If
                                Me.Modified = Modified
                                ' Selecting the whole code after a pick means the next keystroke
                                ' replaces it rather than appending to it.
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Seqsk
                        ' The Seqsk branch always uses the Seqsk search, whatever m_SeqSansyoGamen
                        ' says, and writes usrSeqsk.
                        res = FK02.FK02_Search_Seqsk(Me.Text, True, Me.m_SiyoFlg, JigyouCd, Me.m_GaikokuCheckOn, Me.m_GaikokuLockOn)
                        If res = 0 Then
                            SansyoSelected = True
                            Me.usrSeqsk = FK02.gusrFK02_Seqsk
                            With usrSeqsk
                                If Not (Me.Text = .SEQSK_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .SEQSK_CD
                                m_Rm = .SEQSK_RM
                                m_Nm1 = .SEQSK_NM1
                                m_Nm2 = .SEQSK_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.SEQSK_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.SEQSK_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.SEQSK_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Sirsk
                        ' Mirrors the Toksk case: with m_SeqSansyoGamen set, the Sihsk search runs
                        ' and its record replaces the Sirsk global. usrSirsk is assigned in the
                        ' first path and again below; the fields are read from the later
                        ' assignment.
                        If Not Me.m_SeqSansyoGamen Then
                            res = FK02.FK02_Search_Sirsk(Me.Text, True, Me.m_SiyoFlg, JigyouCd, Me.m_GaikokuCheckOn, Me.m_GaikokuLockOn)
                            If res = 0 Then
                                usrSirsk = FK02.gusrFK02_Sirsk

                            End If
                        Else
                            res = FK02.FK02_Search_Sihsk(Me.Text, True, Me.m_SiyoFlg, JigyouCd, Me.m_GaikokuCheckOn, Me.m_GaikokuLockOn)
                            If res = 0 Then
                                FK02.gusrFK02_Sirsk = FK02.gusrFK02_Sihsk
                            End If
                        End If
                        If res = 0 Then
                            SansyoSelected = True
                            usrSirsk = FK02.gusrFK02_Sirsk
                            With usrSirsk
                                If Not (Me.Text = .SIRSK_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .SIRSK_CD
                                m_Rm = .SIRSK_RM
                                m_Nm1 = .SIRSK_NM1
                                m_Nm2 = .SIRSK_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.SIRSK_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.SIRSK_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.SIRSK_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Sihsk
                        res = FK02.FK02_Search_Sihsk(Me.Text, True, Me.m_SiyoFlg, JigyouCd, Me.m_GaikokuCheckOn, Me.m_GaikokuLockOn)
                        If res = 0 Then
                            SansyoSelected = True
                            usrSihsk = FK02.gusrFK02_Sihsk
                            With usrSihsk
                                If Not (Me.Text = .SIHSK_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .SIHSK_CD
                                m_Rm = .SIHSK_RM
                                m_Nm1 = .SIHSK_NM1
                                m_Nm2 = .SIHSK_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.SIHSK_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.SIHSK_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.SIHSK_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Nounyu
                        ' Nounyu and Chokuso pass JigyouCd in the last position, where CdCheck
                        ' passes an empty string.
                        res = FK02.FK02_Search_Nounyusaki("", Me.Text, True, Me.m_SiyoFlg, JigyouCd)
                        If res = 0 Then
                            SansyoSelected = True
                            usrNounyu = FK02.gusrFK02_Nounyu
                            With usrNounyu
                                If Not (Me.Text = .NOUNYU_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .NOUNYU_CD
                                m_Rm = .NOUNYU_RM
                                m_Nm1 = .NOUNYU_NM1
                                m_Nm2 = .NOUNYU_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.NOUNYU_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.NOUNYU_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.NOUNYU_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Chokuso
                        res = FK02.FK02_Search_Chokuso("", Me.Text, True, Me.m_SiyoFlg, JigyouCd)
                        If res = 0 Then
                            SansyoSelected = True
                            usrChokuso = FK02.gusrFK02_Chokuso
                            With usrChokuso
                                If Not (Me.Text = .CHOKUSO_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .CHOKUSO_CD
                                m_Rm = .CHOKUSO_RM
                                m_Nm1 = .CHOKUSO_NM1
                                m_Nm2 = .CHOKUSO_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.CHOKUSO_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.CHOKUSO_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.CHOKUSO_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Unsou
                        ' The Unsou search takes no Jigyou argument, so the FK01 setting has no
                        ' effect on this branch.
                        res = FK02.FK02_Search_Unsou(Me.Text, True, Me.m_SiyoFlg)
                        If res = 0 Then
                            SansyoSelected = True
                            usrUnsou = FK02.gusrFK02_Unsou
                            With usrUnsou
                                If Not (Me.Text = .UNSOU_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .UNSOU_CD
                                ' m_Rm and m_Nm1 both take the name, and m_Nm2 is not written.
                                m_Rm = .UNSOU_NM
                                m_Nm1 = .UNSOU_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.UNSOU_NM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.UNSOU_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Soufu
                        res = FK02.FK02_Search_Soufu(Me.Text, True, Me.m_SiyoFlg)
                        If res = 0 Then
                            SansyoSelected = True
                            usrSoufu = FK02.gusrFK02_Soufu
                            With usrSoufu
                                If Not (Me.Text = .SOUFU_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .SOUFU_CD
                                m_Rm = .SOUFU_RM
                                m_Nm1 = .SOUFU_NM1
                                m_Nm2 = .SOUFU_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.SOUFU_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.SOUFU_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.SOUFU_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Hin
                        ' The two calls differ only in the seventh argument: 1 when
                        ' orgNeedZaikoYou is True and 0 otherwise. m_KouseiLockOn is passed here
                        ' but not by CdCheck.
                        If m_ZaikoYou Then
                            res = FK02.FK02_Search_Hin(Me.Text, True, Me.m_SiyoFlg, "", "", JigyouCd, 1, m_KouseiCheckOn, m_KouseiLockOn, "", 0, 0)
                        Else
                            res = FK02.FK02_Search_Hin(Me.Text, True, Me.m_SiyoFlg, "", "", JigyouCd, 0, m_KouseiCheckOn, m_KouseiLockOn, "", 0, 0)
                        End If
                        If res = 0 Then
                            SansyoSelected = True
                            usrHin = FK02.gusrFK02_Hin
                            With usrHin
                                If Not (Me.Text = .HIN_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .HIN_CD
                                m_Rm = .HIN_RM
                                m_Nm1 = .HIN_NM
                                m_Nm2 = .HIN_NM2
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.HIN_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.HIN_NM)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.HIN_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Tekiyou
                        res = FK02.FK02_Search_Tekiyou(Me.Text, True)
                        If res = 0 Then
                            SansyoSelected = True
                            usrTekiyou = FK02.gusrFK02_Tekiyou
                            With usrTekiyou
                                If Not (Me.Text = .TEKI_CD) Then
                                    Modified = True
                                End If
                                ' m_Rm is left untouched here, so it keeps its value from the last
                                ' check, while CdCheck sets it to an empty string for Tekiyou.
                                Me.Text = .TEKI_CD
                                m_Nm1 = .TEKI_NM1
                                m_Nm2 = .TEKI_NM2
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.TEKI_NM1)
                                End If
                                If Not (m_Nm2Lbl Is Nothing) Then
                                    m_Nm2Lbl.Text = Trim(.TEKI_NM2)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Koza
                        ' Passes orgSiyoFlg, where CdCheck passes SiyoAll. Only m_Rm and m_Nm1 are
                        ' written; m_Nm2 keeps its previous value.
                        res = FK02.FK02_Search_Koza(Me.Text, True, Me.m_SiyoFlg)
                        If res = 0 Then
                            SansyoSelected = True
                            usrKoza = FK02.gusrFK02_Koza
                            With usrKoza
                                If Not (Me.Text = .KOZA_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .KOZA_CD
                                m_Rm = .KOZA_NM
                                m_Nm1 = .KOZA_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.KOZA_NM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.KOZA_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Tanto
                        res = FK02.FK02_Search_Tanto(Me.Text, True, Me.m_SiyoFlg, "", "")
                        If res = 0 Then
                            SansyoSelected = True
                            usrTanto = FK02.gusrFK02_Tanto
                            With usrTanto
                                If Not (Me.Text = .TAN_CD) Then
                                    Modified = True
                                End If
                                ' m_Nm2 is not written here or in the Buka, Jigyou and Souko
                                ' branches, while CdCheck clears it for these masters.
                                Me.Text = .TAN_CD
                                m_Rm = .TAN_RM
                                m_Nm1 = .TAN_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.TAN_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.TAN_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Buka
                        res = FK02.FK02_Search_Buka(Me.Text, True, "")
                        If res = 0 Then
                            SansyoSelected = True
                            usrBuka = FK02.gusrFK02_Buka
                            With usrBuka
                                If Not (Me.Text = .BUKA_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .BUKA_CD
                                m_Rm = .BUKA_RM
                                m_Nm1 = .BUKA_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BUKA_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.BUKA_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Jigyou
                        res = FK02.FK02_Search_Jigyou(Me.Text, True)
                        If res = 0 Then
                            SansyoSelected = True
                            usrJigyou = FK02.gusrFK02_Jigyou
                            With usrJigyou
                                If Not (Me.Text = .JIGYOU_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .JIGYOU_CD
                                m_Rm = .JIGYOU_RM
                                m_Nm1 = .JIGYOU_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.JIGYOU_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.JIGYOU_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Souko
                        ' The Souko search receives JigyouCd as its last argument, so the FK01
                        ' setting shapes this search.
                        res = FK02.FK02_Search_Souko(Me.Text, True, Me.m_SiyoFlg, JigyouCd)
                        If res = 0 Then
                            SansyoSelected = True
                            usrSouko = FK02.gusrFK02_Souko
                            With usrSouko
                                If Not (Me.Text = .SOUKO_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .SOUKO_CD
                                m_Rm = .SOUKO_RM
                                m_Nm1 = .SOUKO_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.SOUKO_RM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.SOUKO_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Tiku
                        res = FK02.FK02_Search_Tiku(Me.Text, True)
                        If res = 0 Then
                            SansyoSelected = True
                            usrTiku = FK02.gusrFK02_Tiku
                            With usrTiku
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                ' For Tiku, the numbered Bnr groups, SoukoBnr and Kaisyu, a pick
                                ' writes only m_Rm and the Rm label. m_Nm1 and the Nm1 label keep
                                ' earlier values, although CdCheck fills both with BNR_NM.
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.TokskBnr1, CdBoxMstType.TokskBnr2, CdBoxMstType.TokskBnr3, CdBoxMstType.TokskBnr4, CdBoxMstType.TokskBnr5
                        ' The group string is chosen exactly as in CdCheck, now with the
                        ' interactive flag True.
                        Select Case m_TargetMaster
                            Case CdBoxMstType.TokskBnr1
                                res = FK02.FK02_Search_TokskBnr("1", Me.Text, True)
                            Case CdBoxMstType.TokskBnr2
                                res = FK02.FK02_Search_TokskBnr("2", Me.Text, True)
                            Case CdBoxMstType.TokskBnr3
                                res = FK02.FK02_Search_TokskBnr("3", Me.Text, True)
                            Case CdBoxMstType.TokskBnr4
                                res = FK02.FK02_Search_TokskBnr("4", Me.Text, True)
                            Case CdBoxMstType.TokskBnr5
                                res = FK02.FK02_Search_TokskBnr("5", Me.Text, True)
                        End Select
                        If res = 0 Then
                            SansyoSelected = True
                            usrTokskBnr = FK02.gusrFK02_TokskBnr
                            With usrTokskBnr
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.SirskBnr1, CdBoxMstType.SirskBnr2, CdBoxMstType.SirskBnr3, CdBoxMstType.SirskBnr4, CdBoxMstType.SirskBnr5
                        Select Case m_TargetMaster
                            Case CdBoxMstType.SirskBnr1
                                res = FK02.FK02_Search_SirskBnr("1", Me.Text, True)
                            Case CdBoxMstType.SirskBnr2
                                res = FK02.FK02_Search_SirskBnr("2", Me.Text, True)
                            Case CdBoxMstType.SirskBnr3
                                res = FK02.FK02_Search_SirskBnr("3", Me.Text, True)
                            Case CdBoxMstType.SirskBnr4
                                res = FK02.FK02_Search_SirskBnr("4", Me.Text, True)
                            Case CdBoxMstType.SirskBnr5
                                res = FK02.FK02_Search_SirskBnr("5", Me.Text, True)
                        End Select
                        If res = 0 Then
                            SansyoSelected = True
                            usrSirskBnr = FK02.gusrFK02_SirskBnr
                            With usrSirskBnr
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3, CdBoxMstType.HinBnr4, CdBoxMstType.HinBnr5, CdBoxMstType.HinBnr6
                        Select Case m_TargetMaster
                            Case CdBoxMstType.HinBnr1
                                res = FK02.FK02_Search_HinBnr("1", Me.Text, True)
                            Case CdBoxMstType.HinBnr2
                                res = FK02.FK02_Search_HinBnr("2", Me.Text, True)
                            Case CdBoxMstType.HinBnr3
                                res = FK02.FK02_Search_HinBnr("3", Me.Text, True)
                            Case CdBoxMstType.HinBnr4
                                res = FK02.FK02_Search_HinBnr("4", Me.Text, True)
                            Case CdBoxMstType.HinBnr5
                                res = FK02.FK02_Search_HinBnr("5", Me.Text, True)
                            Case CdBoxMstType.HinBnr6
                                res = FK02.FK02_Search_HinBnr("6", Me.Text, True)
                        End Select
                        If res = 0 Then
                            SansyoSelected = True
                            usrHinBnr = FK02.gusrFK02_HinBnr
                            With usrHinBnr
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.SoukoBnr
                        res = FK02.FK02_Search_SoukoBnr(Me.Text, True)
                        If res = 0 Then
                            SansyoSelected = True
                            usrSoukoBnr = FK02.gusrFK02_SoukoBnr
                            With usrSoukoBnr
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Kaisyu
                        res = FK02.FK02_Search_Kaisyu(Me.Text, True)
                        If res = 0 Then
                            SansyoSelected = True
                            usrKaisyu = FK02.gusrFK02_Kaisyu
                            With usrKaisyu
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Tuka
                        ' Passes the current local time as four year digits followed by two month
                        ' digits. The invariant format info gives the string the same shape under
                        ' any regional setting. CdCheck passes an empty string in this position.
                        res = FK02.FK02_Search_Tuka(Me.Text, True, Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                        If res = 0 Then
                            SansyoSelected = True
                            usrTuka = FK02.gusrFK02_Tuka
                            With usrTuka
                                If Not (Me.Text = .TUKA_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .TUKA_CD
                                m_Rm = .TUKA_KIGO
                                m_Nm1 = .TUKA_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.TUKA_KIGO)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.TUKA_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.Busyo
                        ' Busyo and MitTekiyo fill both m_Rm and m_Nm1 with BNR_NM, as CdCheck
                        ' does, but without trimming.
                        res = FK02.FK02_Search_Busyo(Me.Text, True)
                        If res = 0 Then
                            SansyoSelected = True
                            usrBusyo = FK02.gusrFK02_Busyo
                            With usrBusyo
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                '口座マスタも実体は全角　半角に見えてるのはスペース
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                m_Nm1 = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                    Case CdBoxMstType.MitTekiyo
                        res = FK02.FK02_Search_MitTekiyo(Me.Text, True)
                        If res = 0 Then
                            SansyoSelected = True
                            usrMitTekiyo = FK02.gusrFK02_MitTekiyo
                            With usrMitTekiyo
                                If Not (Me.Text = .BNR_CD) Then
                                    Modified = True
                                End If
                                Me.Text = .BNR_CD
                                m_Rm = .BNR_NM
                                m_Nm1 = .BNR_NM
                                If Not (m_RmLbl Is Nothing) Then
                                    m_RmLbl.Text = Trim(.BNR_NM)
                                End If
                                If Not (m_Nm1Lbl Is Nothing) Then
                                    m_Nm1Lbl.Text = Trim(.BNR_NM)
                                End If
                                Me.Modified = Modified
                                Me.SelectAll()
                            End With
                        End If
                End Select

                ' Raised with the text as it stands after the branch wrote the record's code into
                ' it, so handlers see the selected code.
                If SansyoSelected Then
                    Call RaiseEvent_SansyoSelected(Me.Text)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' An editable box switches to the focus colors. A read-only box keeps its locked colors and
    ''' empties the three name fields. The labels are not cleared, so they can still show names
    ''' while m_Rm, m_Nm1 and m_Nm2 read as empty strings.
    ''' </summary>
    Private Sub Ctl_CdBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        If Me.ReadOnly = False Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        Else
            m_Rm = ""
            m_Nm1 = ""
            m_Nm2 = ""
        End If

    End Sub
    ''' <summary>
    ''' Both the half-width space and the full-width ideographic space trigger the reference search,
    ''' provided the box is editable and orgNeedKeyDownSansyo is True. A Keys.Space argument is
    ''' built because ShowSansyo branches on KeyCode, and this event only carries the character.
    ''' </summary>
    Private Sub Ctl_CdBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim e2 As System.Windows.Forms.KeyEventArgs

        If Me.ReadOnly = False Then
            If orgNeedKeyDownSansyo = True AndAlso (e.KeyChar = " " Or e.KeyChar = "　") Then
                e2 = New System.Windows.Forms.KeyEventArgs(Keys.Space)
                Call ShowSansyo(e2)
                '  参照ボタンがフォーカスを取っている場合があったのを防ぐ
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Read-only boxes keep the locked colors on leave; only editable ones return to the unfocus
    ''' pair.
    ''' </summary>
    Private Sub Ctl_CdBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Me.ReadOnly = False Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        End If
    End Sub

    ''' <summary>
    ''' Keeps side buttons and colors in step with ReadOnly. Locking applies the locked colors;
    ''' unlocking re-enables the buttons and picks the focus or unfocus pair from Focused, because a
    ''' change made while focus stays put fires no Enter or Leave.
    ''' </summary>
    Private Sub Ctl_CdBox_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReadOnlyChanged
        Dim i As Integer
        If Me.ReadOnly = True Then
            For i = 0 To Me.SideButtons.Count - 1
                ' The loop covers every side button, not only the one added in
                ' initializeCdBox.
                Me.SideButtons(i).Enabled = False
            Next
            Me.ForeColor = m_lockedForeColor
            Me.BackColor = m_lockedBackColor
        Else
            For i = 0 To Me.SideButtons.Count - 1
                Me.SideButtons(i).Enabled = True
            Next
            If Me.Focused = True Then
                Me.ForeColor = m_fucusForeColor
                Me.BackColor = m_fucusBackColor
            Else
                Me.ForeColor = m_unfucusForeColor
                Me.BackColor = m_unfucusBackColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' e.Cancel is never set, so focus always moves on, and the check only refreshes text, labels
    ''' and name fields. Read-only boxes, and boxes with orgNeedValidCheck False, skip it.
    ''' </summary>
    Private Sub Ctl_CdBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        If Me.ReadOnly = False Then
            If m_NeedValidCheck Then
                ' VB's = treats Nothing and "" as equal. Suppose m_PreVal is still Nothing
                ' because orgTargetMaster was never set and only initializeCdBox ran.
                ' Then leaving an empty box skips CdCheck, and the labels and m_Rm/m_Nm1/m_Nm2
                ' are left as they are.
                If Not (Me.Text = Me.m_PreVal) Then
                    Call CdCheck()
                    ' m_PreVal takes the text after CdCheck, which may have been rewritten. If X
                    ' is typed and CdCheck rewrites it to the record's code Y, m_PreVal becomes Y,
                    ' and leaving again with Y does no second lookup. Any edit, or a new
                    ' orgTargetMaster, forces one.
                    Me.m_PreVal = Me.Text
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The GcTextBox drop-down is always cancelled, so no list opens. For an editable box the
    ''' button press becomes an F4 reference search through ShowSansyo, whatever
    ''' orgNeedKeyDownSansyo says. For a read-only box nothing else happens, and ReadOnlyChanged has
    ''' already disabled the buttons.
    ''' </summary>
    Private Sub Ctl_CdBox_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles Me.DropDownOpening
        If Not (Me.ReadOnly) Then
            Dim e2 As System.Windows.Forms.KeyEventArgs
            e2 = New System.Windows.Forms.KeyEventArgs(Keys.F4)
            Call ShowSansyo(e2)
            e.Cancel = True
        Else
            e.Cancel = True
        End If
    End Sub

    'クォーテーション入力チェック
    Private Sub Ctl_CdBox_TextChanging(sender As Object, e As TextChangingEventArgs) Handles Me.TextChanging
        ' e.Result is the text the edit would produce, so any change that would leave a half-width
        ' single quote in the box is rejected whole and the previous text stays. This same rule
        ' keeps typed text from matching the run of quotes that orgTargetMaster puts in m_PreVal.
        If e.Result.IndexOf("'") <> -1 Then
            MessageBox.Show("半角のシングルクォーテーション[']は入力できません" & vbCrLf & "別の文字（全角のシングルクォーテーション[’]など）を使用してください", "入力禁止文字", MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub
End Class
