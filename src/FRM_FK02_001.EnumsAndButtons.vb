' Backs a master-lookup form: it binds a background search result to the spread grid, narrows
' searches by initial character, and sets up filter checkboxes from bitmasks. The bgWorker
' completion handler takes the first table in m_ds and, according to genmFK02_Mode, binds result
' column names to grid column indexes taken from the enums below, then moves focus to the grid or
' to the checked search-key radio. The kana, letter and digit button handlers share m_kensakuKana:
' each fills it and then calls btnSearch_Click with True, and the completion handler empties it
' again. btnKanaHenko cycles the visible button set through kana rows, letters and digits. The
' three Init…Chk routines decode a check mask and a lock mask. Bit 1, 2 or 4 stands for each
' checkbox, and a zero check mask falls back to a stored default.
Option Explicit On

Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form


    '------------------------------------------------------------------------------------------
    ' メンバー定数
    '------------------------------------------------------------------------------------------
    '曖昧検索の選択
    Private Enum enmAimai
        Cd
        Km
        Nm
    End Enum
    '部分一致検索の場所
    Private Enum enmBasyo
        ''' <summary>
        ''' Fukumu is 0 and Hajimaru is 1; cboBasyo_SelectedIndexChanged compares the combo's
        ''' SelectedIndex directly with Fukumu, so the combo's item order must match these values.
        ''' </summary>
        Fukumu
        Hajimaru
    End Enum

    '商品担当者マスタスプレッドの項目
    Private Enum enmBusyo
        ''' <summary>
        ''' In the grid enums, each member is the zero-based column index passed to BindDataColumn,
        ''' and ColEnd equals the number of data columns, here 2.
        ''' </summary>
        Cd
        Nm
        ColEnd
    End Enum

    '直送先マスタスプレッドの項目
    Private Enum enmChokuso
        ''' <summary>
        ''' Columns 3 and 4 receive SIRSK_CD and SIRSK_RM from the Chokuso query, so ColEnd is 5.
        ''' </summary>
        Cd
        Nm1
        Nm2
        SirskCd
        SirskRm
        ColEnd
    End Enum

    '品マスタスプレッドの項目
    Private Enum enmHin
        ''' <summary>
        ''' Km occupies column 1, but the Hin case binds only Cd, Nm and Nm2 (columns 0, 2 and 3),
        ''' so column 1 gets no data column from this file.
        ''' </summary>
        Cd
        Km
        Nm
        Nm2
        ColEnd
    End Enum

    '口座マスタスプレッドの項目
    Private Enum enmKoza
        Cd
        Nm
        KozaSyuNm
        Kanameigi
        ColEnd
    End Enum

    '納入先マスタスプレッドの項目
    Private Enum enmNounyu
        ''' <summary>
        ''' Columns 3 and 4 receive TOKSK_CD and TOKSK_RM from the Nounyu query, giving ColEnd = 5.
        ''' </summary>
        Cd
        Nm1
        Nm2
        TokskCd
        TokskRm
        ColEnd
    End Enum

    '請求先マスタスプレッドの項目
    Private Enum enmSeqsk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    '仕入先マスタスプレッドの項目
    Private Enum enmSihsk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    '送り元マスタスプレッドの項目
    Private Enum enmSirsk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    'スプレッドのソート
    Private Enum enmSort
        ''' <summary>
        ''' Cd is 0 and Km is 1, matching the first two column indexes of the Toksk, Seqsk, Sihsk
        ''' and Sirsk grid enums.
        ''' </summary>
        Cd
        Km
    End Enum
    'スプレッドのソート
    Private Enum enmSortType
        Asc
        Desc
    End Enum

    ''' <summary>
    ''' Columns 0 to 2 are bound to SOUFU_CD, SOUFU_NM1 and SOUFU_NM2 in the Soufu case; ColEnd is
    ''' 3.
    ''' </summary>
    Private Enum enmSoufu
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    '摘要マスタスプレッドの項目
    Private Enum enmTeki
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum

    '得意先マスタスプレッドの項目
    Private Enum enmToksk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    '運送会社スプレッドの項目
    Private Enum enmUnsou
        Cd
        Nm
        ColEnd
    End Enum

    '------------------------------------------------------------------------------------------
    ' Subプロシージャー
    '------------------------------------------------------------------------------------------
    Private Sub bgWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) _
    Handles bgWorker.RunWorkerCompleted
        ' msg stays empty on success; the Finally block shows a message box only when the Catch
        ' has filled it.
        Dim msg As String = ""
        Try

            'バックグランドワーカーで実行された処理
            m_kensakuKana = New String() {}
            ' m_kensakuKana is emptied just above, before any early return, so an
            ' initial-character filter applies to one search only. Returning here still runs
            ' Finally, which re-enables the form, resets the cursor and closes the progress
            ' display; only binding and focus handling are skipped.
            If m_ds.Tables.Count = 0 Then
                Return
            End If
            If m_ds.Tables(0).Columns.Count = 0 Then
                Return
            End If
            '検索モードの設定
            genmFK02_Mode = m_iniFK02Mode

            'データ取得SQLの設定
            gstrFK02_Sql = m_iniSql

            'スプレッドにデータを表示する
            Select Case genmFK02_Mode
                ' Every binding case follows the same steps: take the active sheet, set its
                ' DataSource to the first table, map enum column indexes to result column names,
                ' then call that mode's SetCol routine. The query held in m_iniSql must return
                ' columns with exactly these names.
                Case FK02Mode.Toksk
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmToksk.Cd, "TOKSK_CD")
                    spdSht.BindDataColumn(enmToksk.Km, "TOKSK_KM")
                    spdSht.BindDataColumn(enmToksk.Nm1, "TOKSK_NM1")
                    spdSht.BindDataColumn(enmToksk.Nm2, "TOKSK_NM2")
                    'カラムタイトルの設定
                    SetColToksk()

                ' Seqsk reads the same TOKSK_* column names as Toksk, and its enum indexes 0 to 3
                ' line up with enmToksk, so both modes fill the grid identically apart from
                ' SetColSeqsk.
                Case FK02Mode.Seqsk
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmSeqsk.Cd, "TOKSK_CD")
                    spdSht.BindDataColumn(enmSeqsk.Km, "TOKSK_KM")
                    spdSht.BindDataColumn(enmSeqsk.Nm1, "TOKSK_NM1")
                    spdSht.BindDataColumn(enmSeqsk.Nm2, "TOKSK_NM2")
                    'カラムタイトルの設定
                    SetColSeqsk()

                Case FK02Mode.Sirsk
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmSirsk.Cd, "SIRSK_CD")
                    spdSht.BindDataColumn(enmSirsk.Km, "SIRSK_KM")
                    spdSht.BindDataColumn(enmSirsk.Nm1, "SIRSK_NM1")
                    spdSht.BindDataColumn(enmSirsk.Nm2, "SIRSK_NM2")
                    'カラムタイトルの設定
                    SetColSirsk()

                ' This mode binds the SIRSK_* columns, so its query must return those names.
                Case FK02Mode.Sihsk
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmSihsk.Cd, "SIRSK_CD")
                    spdSht.BindDataColumn(enmSihsk.Km, "SIRSK_KM")
                    spdSht.BindDataColumn(enmSihsk.Nm1, "SIRSK_NM1")
                    spdSht.BindDataColumn(enmSihsk.Nm2, "SIRSK_NM2")
                    'カラムタイトルの設定
                    SetColSihsk()

                ' Besides its own code and names, Nounyu binds TOKSK_CD and TOKSK_RM into columns
                ' 3 and 4.
                Case FK02Mode.Nounyu
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmNounyu.Cd, "NOUNYU_CD")
                    spdSht.BindDataColumn(enmNounyu.Nm1, "NOUNYU_NM1")
                    spdSht.BindDataColumn(enmNounyu.Nm2, "NOUNYU_NM2")
                    spdSht.BindDataColumn(enmNounyu.TokskCd, "TOKSK_CD")
                    spdSht.BindDataColumn(enmNounyu.TokskRm, "TOKSK_RM")
                    'カラムタイトルの設定
                    SetColNounyu()

                ' Besides its own code and names, Chokuso binds SIRSK_CD and SIRSK_RM into columns
                ' 3 and 4.
                Case FK02Mode.Chokuso
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmChokuso.Cd, "CHOKUSO_CD")
                    spdSht.BindDataColumn(enmChokuso.Nm1, "CHOKUSO_NM1")
                    spdSht.BindDataColumn(enmChokuso.Nm2, "CHOKUSO_NM2")
                    spdSht.BindDataColumn(enmChokuso.SirskCd, "SIRSK_CD")
                    spdSht.BindDataColumn(enmChokuso.SirskRm, "SIRSK_RM")
                    'カラムタイトルの設定
                    SetColChokuso()

                Case FK02Mode.Unsou
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmUnsou.Cd, "UNSOU_CD")
                    spdSht.BindDataColumn(enmUnsou.Nm, "UNSOU_NM")
                    'カラムタイトルの設定
                    SetColUnsou()

                Case FK02Mode.Soufu
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmSoufu.Cd, "SOUFU_CD")
                    spdSht.BindDataColumn(enmSoufu.Nm1, "SOUFU_NM1")
                    spdSht.BindDataColumn(enmSoufu.Nm2, "SOUFU_NM2")
                    'カラムタイトルの設定
                    SetColSoufu()

                ' Only three result columns are bound, and they skip enmHin.Km (column 1).
                Case FK02Mode.Hin
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmHin.Cd, "HIN_CD")
                    spdSht.BindDataColumn(enmHin.Nm, "HIN_NM")
                    spdSht.BindDataColumn(enmHin.Nm2, "HIN_NM2")
                    'カラムタイトルの設定
                    SetColHin()

                Case FK02Mode.Tekiyou
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmTeki.Cd, "TEKI_CD")
                    spdSht.BindDataColumn(enmTeki.Nm1, "TEKI_NM1")
                    spdSht.BindDataColumn(enmTeki.Nm2, "TEKI_NM2")
                    'カラムタイトルの設定
                    SetColTekiyou()

                ' Koza binds four columns, 0 to 3, ending with KANAMEIGI in column 3.
                Case FK02Mode.Koza
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmKoza.Cd, "KOZA_CD")
                    spdSht.BindDataColumn(enmKoza.Nm, "KOZA_NM")
                    spdSht.BindDataColumn(enmKoza.KozaSyuNm, "KOZA_SYU_NM")
                    spdSht.BindDataColumn(enmKoza.Kanameigi, "KANAMEIGI")
                    'カラムタイトルの設定
                    SetColKoza()

                Case FK02Mode.Busyo
                    'ルートシートの取得
                    Dim spdSht As SheetView = spdMain.ActiveSheet
                    'データソースの設定
                    spdSht.DataSource = m_ds.Tables(0)
                    'データカラムのバインド
                    spdSht.BindDataColumn(enmBusyo.Cd, "BUSYO_CD")
                    spdSht.BindDataColumn(enmBusyo.Nm, "BUSYO_NM")
                    'カラムタイトルの設定
                    SetColBusyo()

                ' Toksk_2 matches but runs nothing, so the sheet keeps whatever data source and
                ' columns it already had.
                Case FK02Mode.Toksk_2

            End Select


            ' CInt converts the worker's result; a non-numeric result raises an exception, which
            ' the Catch turns into a message.
            Dim rtn As Integer = CInt(e.Result)

            'フォーカスの設定（フォームを使用可にしてから）
            Me.Enabled = True
            'スプレッドにデータがある
            If spdMain.ActiveSheet.Rows.Count > 0 Then
                Me.ActiveControl = spdMain
                btnOk.Enabled = True
            Else
                ' With an empty grid, focus goes to the checked search-key radio, tried in the
                ' order Cd, then Km; Nm is the fallback when neither is checked. OK is disabled so
                ' nothing can be confirmed from an empty grid.
                If radBassuiCd.Checked = True Then
                    Me.ActiveControl = radBassuiCd
                Else
                    If radBassuiKm.Checked = True Then
                        Me.ActiveControl = radBassuiKm
                    Else
                        Me.ActiveControl = radBassuiNm
                    End If
                End If
                btnOk.Enabled = False
            End If

        Catch ex As Exception
            ' GetFrame(0) of a freshly built StackTrace is this handler itself, so the message
            ' names this class and method, not the frame where the exception was thrown.
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message + vbCrLf + vbCrLf + method.GetMethod.ReflectedType.ToString + vbCrLf + method.GetMethod.Name
        Finally

            ' Runs on every path, including the early returns and the Catch, so the form never
            ' stays disabled after a search.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'プログレス表示終了
            Call Ani_ProgressRev1.EndDsp()

            'エラーあり
            If msg <> "" Then
                ' The message box appears only after the progress display has been closed.
                MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) ''メッセージを表示する'
            End If
        End Try
    End Sub

    ''' <summary>
    ''' SelectedIndex 0 shows "含む"; any other value, including -1 when nothing is selected, shows
    ''' "始まる".
    ''' </summary>
    Private Sub cboBasyo_SelectedIndexChanged(sender As Object, e As EventArgs) _
    Handles cboBasyo.SelectedIndexChanged
        'コンボボックスによって、ラベルのテキストを変更
        If cboBasyo.SelectedIndex = enmBasyo.Fukumu Then
            lblFukumu.Text = "含む"
        Else
            lblFukumu.Text = "始まる"
        End If
    End Sub

    ''' <summary>
    ''' Chooses the search strings by the clicked button's Name. Each row lists half-width katakana,
    ''' hiragana and full-width katakana. The か, さ, た and は rows add voiced forms, and は also adds
    ''' semi-voiced forms. For example, btnYa gives 9 strings and btnHa gives 45. The search then
    ''' reruns with the array in place.
    ''' </summary>
    Private Sub btnA_Click(sender As Object, e As EventArgs) Handles btnAa.Click, btnKa.Click, btnSa.Click, btnTa.Click, btnNa.Click, btnHa.Click, btnMa.Click, btnYa.Click, btnRa.Click, btnWa.Click
        'ボタンによって、検索用の文字列を格納する。
        Dim btnName As String
        ' CType fails if the sender is not a Control. A Name that matches no Case leaves
        ' m_kensakuKana unchanged, so renaming a button in the designer must be mirrored in the
        ' Case literals.
        btnName = CType(sender, Control).Name
        Select Case btnName
            Case "btnAa"
                m_kensakuKana = {"ｱ", "ｲ", "ｳ", "ｴ", "ｵ", "あ", "い", "う", "え", "お", "ア", "イ", "ウ", "エ", "オ"}

            Case "btnKa"
                m_kensakuKana = {"ｶ", "ｷ", "ｸ", "ｹ", "ｺ", "か", "き", "く", "け", "こ", "カ", "キ", "ク", "ケ", "コ",
                                 "ｶﾞ", "ｷﾞ", "ｸﾞ", "ｹﾞ", "ｺﾞ", "が", "ぎ", "ぐ", "げ", "ご", "ガ", "ギ", "グ", "ゲ", "ゴ"}

            Case "btnSa"
                m_kensakuKana = {"ｻ", "ｼ", "ｽ", "ｾ", "ｿ", "さ", "し", "す", "せ", "そ", "サ", "シ", "ス", "セ", "ソ",
                                 "ｻﾞ", "ｼﾞ", "ｽﾞ", "ｾﾞ", "ｿﾞ", "ざ", "じ", "ず", "ぜ", "ぞ", "ザ", "ジ", "ズ", "ゼ", "ゾ"}

            Case "btnTa"
                m_kensakuKana = {"ﾀ", "ﾁ", "ﾂ", "ﾃ", "ﾄ", "た", "ち", "つ", "て", "と", "タ", "チ", "ツ", "テ", "ト",
                                 "ﾀﾞ", "ﾁﾞ", "ﾂﾞ", "ﾃﾞ", "ﾄﾞ", "だ", "ぢ", "づ", "で", "ど", "ダ", "ヂ", "ヅ", "デ", "ド"}

            Case "btnNa"
                m_kensakuKana = {"ﾅ", "ﾆ", "ﾇ", "ﾈ", "ﾉ", "な", "に", "ぬ", "ね", "の", "ナ", "ニ", "ヌ", "ネ", "ノ"}

            Case "btnHa"
                m_kensakuKana = {"ﾊ", "ﾋ", "ﾌ", "ﾍ", "ﾎ", "は", "ひ", "ふ", "へ", "ほ", "ハ", "ヒ", "フ", "ヘ", "ホ",
                                 "ﾊﾞ", "ﾋﾞ", "ﾌﾞ", "ﾍﾞ", "ﾎﾞ", "ば", "び", "ぶ", "べ", "ぼ", "バ", "ビ", "ブ", "ベ", "ボ",
                                 "ﾊﾟ", "ﾋﾟ", "ﾌﾟ", "ﾍﾟ", "ﾎﾟ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ", "パ", "ピ", "プ", "ペ", "ポ"}

            Case "btnMa"
                m_kensakuKana = {"ﾏ", "ﾐ", "ﾑ", "ﾒ", "ﾓ", "ま", "み", "む", "め", "も", "マ", "ミ", "ム", "メ", "モ"}

            Case "btnYa"
                m_kensakuKana = {"ﾔ", "ﾕ", "ﾖ", "や", "ゆ", "よ", "ヤ", "ユ", "ヨ"}

            Case "btnRa"
                m_kensakuKana = {"ﾗ", "ﾘ", "ﾙ", "ﾚ", "ﾛ", "ら", "り", "る", "れ", "ろ", "ラ", "リ", "ル", "レ", "ロ"}

            Case "btnWa"
                m_kensakuKana = {"ﾜ", "ｦ", "ﾝ", "わ", "を", "ん", "ワ", "ヲ", "ン"}

        End Select
        ' No sender or event args are passed, and the third argument is True for every
        ' initial-character search from this file.
        btnSearch_Click(Nothing, Nothing, True)
    End Sub

    Private Sub btnAlphaA_Click(sender As Object, e As EventArgs) _
    Handles btnAlphaA.Click, btnAlphaB.Click, btnAlphaC.Click, btnAlphaD.Click, btnAlphaE.Click, btnAlphaF.Click, btnAlphaG.Click, btnAlphaH.Click _
    , btnAlphaI.Click, btnAlphaJ.Click, btnAlphaK.Click, btnAlphaL.Click, btnAlphaM.Click, btnAlphaN.Click _
    , btnAlphaO.Click, btnAlphaP.Click, btnAlphaQ.Click, btnAlphaR.Click, btnAlphaS.Click, btnAlphaT.Click, btnAlphaU.Click, btnAlphaV.Click _
    , btnAlphaW.Click, btnAlphaX.Click, btnAlphaY.Click, btnAlphaZ.Click
        '部分一致用の、先頭文字を探す処理

        Dim target As String
        Dim alphabet As String
        Dim ALPHABET_LOWER As String

        '大文字から
        target = CType(sender, Control).Name
        ' Relies on the button naming pattern. For example, "btnAlphaQ" yields "Q", which with its
        ' lower case gives the array {"Q", "q"}.
        alphabet = target.Substring(target.Length - 1, 1)

        '小文字も
        ALPHABET_LOWER = alphabet.ToLower

        'String配列に代入
        m_kensakuKana = {alphabet, ALPHABET_LOWER}
        btnSearch_Click(Nothing, Nothing, True)
    End Sub

    Private Sub btnNum0_Click(sender As Object, e As EventArgs) _
    Handles btnNum0.Click, btnNum1.Click, btnNum2.Click, btnNum3.Click, btnNum4.Click, btnNum5.Click, btnNum6.Click, btnNum7.Click, btnNum8.Click, btnNum9.Click
        '部分一致用の、先頭文字を探す処理

        Dim target As String
        Dim num As String

        '数字
        target = CType(sender, Control).Name
        ' "btnNum7" yields "7". The array has a single element because digits have no case
        ' variants.
        num = target.Substring(target.Length - 1, 1)

        'String配列に代入
        m_kensakuKana = {num}
        btnSearch_Click(Nothing, Nothing, True)
    End Sub

    ''' <summary>
    ''' Shows or hides the ten kana-row buttons together. Showing them also ensures btnKanaHenko is
    ''' visible, but hiding never hides btnKanaHenko, so the user can always switch sets.
    ''' </summary>
    Private Sub ChangeVisible_btnAa(PI_visible As Boolean)
        '表示されていなければ
        If PI_visible = True And btnKanaHenko.Visible = False Then
            'ボタンの表示
            btnKanaHenko.Visible = True
        End If
        'あボタン
        btnAa.Visible = PI_visible
        'かボタン
        btnKa.Visible = PI_visible
        'さボタン
        btnSa.Visible = PI_visible
        'たボタン
        btnTa.Visible = PI_visible
        'なボタン
        btnNa.Visible = PI_visible
        'はボタン
        btnHa.Visible = PI_visible
        'まボタン
        btnMa.Visible = PI_visible
        'やボタン
        btnYa.Visible = PI_visible
        'らボタン
        btnRa.Visible = PI_visible
        'わボタン
        btnWa.Visible = PI_visible
    End Sub

    ''' <summary>
    ''' Before showing them, all 26 letter buttons are moved to btnAa's Top so they sit on the kana
    ''' row's line; only Top is changed, so horizontal placement comes from the designer.
    ''' </summary>
    Private Sub ChangeVisible_btnAlpha(PI_visible As Boolean)
        '表示されていなければ
        If PI_visible = True And btnKanaHenko.Visible = False Then
            'ボタンの表示
            btnKanaHenko.Visible = True

        End If

        'アルファベットのボタンはすべて押された時と同じ位置に置くよう設定
        If PI_visible = True Then
            '場所設定
            btnAlphaA.Top = btnAa.Top
            btnAlphaB.Top = btnAa.Top
            btnAlphaC.Top = btnAa.Top
            btnAlphaD.Top = btnAa.Top
            btnAlphaE.Top = btnAa.Top
            btnAlphaF.Top = btnAa.Top
            btnAlphaG.Top = btnAa.Top
            btnAlphaH.Top = btnAa.Top
            btnAlphaI.Top = btnAa.Top
            btnAlphaJ.Top = btnAa.Top
            btnAlphaK.Top = btnAa.Top
            btnAlphaL.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaN.Top = btnAa.Top
            btnAlphaO.Top = btnAa.Top
            btnAlphaP.Top = btnAa.Top
            btnAlphaQ.Top = btnAa.Top
            btnAlphaR.Top = btnAa.Top
            btnAlphaS.Top = btnAa.Top
            btnAlphaT.Top = btnAa.Top
            btnAlphaU.Top = btnAa.Top
            btnAlphaV.Top = btnAa.Top
            btnAlphaW.Top = btnAa.Top
            btnAlphaX.Top = btnAa.Top
            btnAlphaY.Top = btnAa.Top
            btnAlphaZ.Top = btnAa.Top

        End If

        '表示設定
        'Aボタン
        btnAlphaA.Visible = PI_visible
        'Bボタン
        btnAlphaB.Visible = PI_visible
        'Cボタン
        btnAlphaC.Visible = PI_visible
        'Dボタン
        btnAlphaD.Visible = PI_visible
        'Eボタン
        btnAlphaE.Visible = PI_visible
        'Fボタン
        btnAlphaF.Visible = PI_visible
        'Gボタン
        btnAlphaG.Visible = PI_visible
        'Hボタン
        btnAlphaH.Visible = PI_visible
        'Iボタン
        btnAlphaI.Visible = PI_visible
        'Jボタン
        btnAlphaJ.Visible = PI_visible
        'Kボタン
        btnAlphaK.Visible = PI_visible
        'Lボタン
        btnAlphaL.Visible = PI_visible
        'Mボタン
        btnAlphaM.Visible = PI_visible
        btnAlphaM.Visible = PI_visible
        'Nボタン
        btnAlphaN.Visible = PI_visible
        'Oボタン
        btnAlphaO.Visible = PI_visible
        'Pボタン
        btnAlphaP.Visible = PI_visible
        'Qボタン
        btnAlphaQ.Visible = PI_visible
        'Rボタン
        btnAlphaR.Visible = PI_visible
        'Sボタン
        btnAlphaS.Visible = PI_visible
        'Tボタン
        btnAlphaT.Visible = PI_visible
        'Uボタン
        btnAlphaU.Visible = PI_visible
        'Vボタン
        btnAlphaV.Visible = PI_visible
        'Wボタン
        btnAlphaW.Visible = PI_visible
        'Xボタン
        btnAlphaX.Visible = PI_visible
        'Yボタン
        btnAlphaY.Visible = PI_visible
        'Zボタン
        btnAlphaZ.Visible = PI_visible
    End Sub

    Private Sub ChangeVisible_btnNum(PI_visible As Boolean)
        '表示されていなければ
        If PI_visible = True And btnKanaHenko.Visible = False Then
            'ボタンの表示
            btnKanaHenko.Visible = True

        End If
        '全部同じとこに置かれるように設定
        If PI_visible = True Then
            ' Digit buttons are placed on btnAa's line the same way as the letters; hiding them
            ' leaves their position untouched.
            btnNum0.Top = btnAa.Top
            btnNum1.Top = btnAa.Top
            btnNum2.Top = btnAa.Top
            btnNum3.Top = btnAa.Top
            btnNum4.Top = btnAa.Top
            btnNum5.Top = btnAa.Top
            btnNum6.Top = btnAa.Top
            btnNum7.Top = btnAa.Top
            btnNum8.Top = btnAa.Top
            btnNum9.Top = btnAa.Top
        End If
        '表示か非表示
        '0ボタン
        btnNum0.Visible = PI_visible
        '1ボタン
        btnNum1.Visible = PI_visible
        '2ボタン
        btnNum2.Visible = PI_visible
        '3ボタン
        btnNum3.Visible = PI_visible
        '4ボタン
        btnNum4.Visible = PI_visible
        '5ボタン
        btnNum5.Visible = PI_visible
        '6ボタン
        btnNum6.Visible = PI_visible
        '7ボタン
        btnNum7.Visible = PI_visible
        '8ボタン
        btnNum8.Visible = PI_visible
        '9ボタン
        btnNum9.Visible = PI_visible
    End Sub

    ''' <summary>
    ''' Cycles kana → letters → digits → kana by testing btnAa, then btnAlphaA. Each Exit Sub is
    ''' needed: without the first one, the letters just shown would pass the second test and be
    ''' swapped for digits in the same click. When neither set is visible, the last branch hides
    ''' digits and shows kana.
    ''' </summary>
    Private Sub btnKanaHenko_Click(sender As Object, e As EventArgs) Handles btnKanaHenko.Click
        'あ行ボタンが表示されていれば
        If btnAa.Visible Then
            'あ行を非表示にする
            ChangeVisible_btnAa(False)
            'アルファベットを表示する
            ChangeVisible_btnAlpha(True)
            Exit Sub
        End If
        'アルファベットが表示されていたら
        If btnAlphaA.Visible Then
            'アルファベットを非表示にする
            ChangeVisible_btnAlpha(False)
            '数字を表示させる。
            ChangeVisible_btnNum(True)
            Exit Sub
        End If
        '数字を非表示にする
        ChangeVisible_btnNum(False)
        'あ行を表示する。
        ChangeVisible_btnAa(True)
    End Sub

    ''' <summary>
    ''' Bit 1 is Nasi, bit 2 is Kansei and bit 4 is Set in both masks, and higher bits are ignored.
    ''' A zero PI_CheckOn uses m_init_KOUSEI_FL_CheckOn instead, and if that is also zero all three
    ''' boxes are checked. The labels and panel are always made visible.
    ''' </summary>
    Private Sub InitKouseiChk(PI_CheckOn As Integer, PI_LockOn As Integer)
        '項目を表示する
        lblHinTaisyo.Visible = True
        pnlHinTaisyo.Visible = True

        '初期値が未指定?
        If PI_CheckOn = 0 Then
            '初期値が未設定?
            If m_init_KOUSEI_FL_CheckOn = 0 Then
                '初期値 = すべてON
                chkKousei_Nasi.Checked = True
                chkKousei_Kansei.Checked = True
                chkKousei_Set.Checked = True
            Else
                '設定値 => チェック項目
                chkKousei_Nasi.Checked = False
                ' The stored default is applied from a cleared state. For example, a default of 5
                ' (1 + 4) checks Nasi and Set and leaves Kansei off.
                chkKousei_Kansei.Checked = False
                chkKousei_Set.Checked = False
                '■なしフラグ = ON ?
                If (m_init_KOUSEI_FL_CheckOn And 1) > 0 Then
                    chkKousei_Nasi.Checked = True
                End If
                '■完成フラグ = ON ?
                If (m_init_KOUSEI_FL_CheckOn And 2) > 0 Then
                    chkKousei_Kansei.Checked = True
                End If
                '■セットフラグ = ON ?
                If (m_init_KOUSEI_FL_CheckOn And 4) > 0 Then
                    chkKousei_Set.Checked = True
                End If
            End If
        Else
            '指定値 => チェック項目
            chkKousei_Nasi.Checked = False
            ' An explicit PI_CheckOn overrides the stored default entirely. For example, 6 (2 + 4)
            ' checks Kansei and Set and leaves Nasi unchecked.
            chkKousei_Kansei.Checked = False
            chkKousei_Set.Checked = False
            '■なしフラグ = ON ?
            If (PI_CheckOn And 1) > 0 Then
                chkKousei_Nasi.Checked = True
            End If
            '■完成フラグ = ON ?
            If (PI_CheckOn And 2) > 0 Then
                chkKousei_Kansei.Checked = True
            End If
            '■セットフラグ = ON ?
            If (PI_CheckOn And 4) > 0 Then
                chkKousei_Set.Checked = True
            End If
        End If

        '初期値を設定
        chkKousei_Nasi.Enabled = True
        ' Every box is re-enabled with a transparent background first, so locks from an earlier
        ' call do not carry over; only bits in PI_LockOn are locked again.
        chkKousei_Nasi.BackColor = System.Drawing.Color.Transparent
        chkKousei_Kansei.Enabled = True
        chkKousei_Kansei.BackColor = System.Drawing.Color.Transparent
        chkKousei_Set.Enabled = True
        chkKousei_Set.BackColor = System.Drawing.Color.Transparent

        '選択不可指定あり
        If PI_LockOn <> 0 Then
            '■なし   = 選択不可?
            If (PI_LockOn And 1) > 0 Then
                ' Locking disables the box and paints it with lockedBackColor but keeps the
                ' checked state decided above, so a locked box can still be checked.
                chkKousei_Nasi.Enabled = False
                chkKousei_Nasi.BackColor = lockedBackColor
            End If
            '■完成   = 選択不可?
            If (PI_LockOn And 2) > 0 Then
                chkKousei_Kansei.Enabled = False
                chkKousei_Kansei.BackColor = lockedBackColor
            End If
            '■セット = 選択不可?
            If (PI_LockOn And 4) > 0 Then
                chkKousei_Set.Enabled = False
                chkKousei_Set.BackColor = lockedBackColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the mask logic only when gunyMIHARAI_OPTION is Ari. Bit 1 is Off and bit 2 is On; a
    ''' zero PI_CheckOn falls back to m_init_SYOKEIHI_FL_CheckOn, and if that is zero as well, both
    ''' are checked.
    ''' </summary>
    Private Sub InitSyokeihiChk(PI_CheckOn As Integer, PI_LockOn As Integer)
        '軽減税率のない経理では「食軽」を表示させない。
        If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
            '項目を表示する
            lblSyokeihiTitle.Visible = True
            pnlSyokeihi.Visible = True

            '初期値が未指定?
            If PI_CheckOn = 0 Then
                '初期値が未設定?
                If m_init_SYOKEIHI_FL_CheckOn = 0 Then
                    '初期値 = すべてON
                    chkSyokeihiOff.Checked = True
                    chkSyokeihiOn.Checked = True
                Else
                    '設定値 => チェック項目
                    chkSyokeihiOff.Checked = False
                    ' Stored default example: a value of 2 leaves Off cleared and checks only On.
                    chkSyokeihiOn.Checked = False
                    '■オフフラグ = ON ?
                    If (m_init_SYOKEIHI_FL_CheckOn And 1) > 0 Then
                        chkSyokeihiOff.Checked = True
                    End If
                    '■オンフラグ = ON ?
                    If (m_init_SYOKEIHI_FL_CheckOn And 2) > 0 Then
                        chkSyokeihiOn.Checked = True
                    End If
                End If
            Else
                '指定値 => チェック項目
                chkSyokeihiOff.Checked = False
                ' Explicit mask example: PI_CheckOn = 1 checks only Off; 3 checks both.
                chkSyokeihiOn.Checked = False
                '■オフフラグ = ON ?
                If (PI_CheckOn And 1) > 0 Then
                    chkSyokeihiOff.Checked = True
                End If
                '■オンフラグ = ON ?
                If (PI_CheckOn And 2) > 0 Then
                    chkSyokeihiOn.Checked = True
                End If
            End If

            '初期値を設定
            chkSyokeihiOff.Enabled = True
            ' Both boxes are unlocked first so that only the bits in this call's PI_LockOn take
            ' effect.
            chkSyokeihiOff.BackColor = System.Drawing.Color.Transparent
            chkSyokeihiOn.Enabled = True
            chkSyokeihiOn.BackColor = System.Drawing.Color.Transparent

            '選択不可指定あり
            If PI_LockOn <> 0 Then
                '■オフ = 選択不可?
                If (PI_LockOn And 1) > 0 Then
                    chkSyokeihiOff.Enabled = False
                    chkSyokeihiOff.BackColor = lockedBackColor
                End If
                '■オン = 選択不可?
                If (PI_LockOn And 2) > 0 Then
                    chkSyokeihiOn.Enabled = False
                    chkSyokeihiOn.BackColor = lockedBackColor
                End If
            End If
        Else
            '項目を非表示
            lblSyokeihiTitle.Visible = False
            ' In this branch both arguments are ignored. Both boxes are checked while hidden, and
            ' their Enabled state and color are not touched.
            pnlSyokeihi.Visible = False

            'すべてチェックONを設定
            chkSyokeihiOff.Checked = True
            chkSyokeihiOn.Checked = True

        End If
    End Sub

    ''' <summary>
    ''' Same scheme as the other checkbox groups, with bit 1 for No and bit 2 for Yes. A zero
    ''' PI_CheckOn uses m_init_GAIKOKU_FL_CheckOn, and if that is zero too, both are checked.
    ''' </summary>
    Private Sub InitGaikokuChk(PI_CheckOn As Integer, PI_LockOn As Integer)
        '項目を表示する
        lblGaikoku.Visible = True
        pnlGaikoku.Visible = True

        '初期値が未指定?
        If PI_CheckOn = 0 Then
            '初期値が未設定?
            If m_init_GAIKOKU_FL_CheckOn = 0 Then
                '初期値 = すべてON
                chkGaikoku_No.Checked = True
                chkGaikoku_Yes.Checked = True
            Else
                '設定値 => チェック項目
                chkGaikoku_No.Checked = False
                ' Stored default example: 1 checks only No, 2 only Yes, 3 both.
                chkGaikoku_Yes.Checked = False
                '■なしフラグ = ON ?
                If (m_init_GAIKOKU_FL_CheckOn And 1) > 0 Then
                    chkGaikoku_No.Checked = True
                End If
                '■ありフラグ = ON ?
                If (m_init_GAIKOKU_FL_CheckOn And 2) > 0 Then
                    chkGaikoku_Yes.Checked = True
                End If
            End If
        Else
            '指定値 => チェック項目
            chkGaikoku_No.Checked = False
            ' An explicit mask replaces the stored default; for example, PI_CheckOn = 2 leaves No
            ' unchecked and checks Yes.
            chkGaikoku_Yes.Checked = False
            '■なしフラグ = ON ?
            If (PI_CheckOn And 1) > 0 Then
                chkGaikoku_No.Checked = True
            End If
            '■ありフラグ = ON ?
            If (PI_CheckOn And 2) > 0 Then
                chkGaikoku_Yes.Checked = True
            End If
        End If

        '初期値を設定
        chkGaikoku_No.Enabled = True
        chkGaikoku_No.BackColor = System.Drawing.Color.Transparent
        chkGaikoku_Yes.Enabled = True
        chkGaikoku_Yes.BackColor = System.Drawing.Color.Transparent

        '選択不可指定あり
        If PI_LockOn <> 0 Then
            '■なし   = 選択不可?
            If (PI_LockOn And 1) > 0 Then
                ' Lock bit 1 disables No and lock bit 2 disables Yes. Each locked box gets
                ' lockedBackColor and keeps its checked state.
                chkGaikoku_No.Enabled = False
                chkGaikoku_No.BackColor = lockedBackColor
            End If
            '■あり   = 選択不可?
            If (PI_LockOn And 2) > 0 Then
                chkGaikoku_Yes.Enabled = False
                chkGaikoku_Yes.BackColor = lockedBackColor
            End If
        End If
    End Sub


End Class
