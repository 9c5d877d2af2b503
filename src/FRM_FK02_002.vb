' Shows a pick-list dialog for one kind of master record, chosen by the global mode genmFK02_Mode,
' and hands the chosen record back through global structures. The constructor prepares the grid
' through SetSpdDefine, sets the title and places the form. Load clears m_ds, runs exactly one
' Search routine, and then applies shared labels, widths, the word-wrap style and row heights.
' Each Search routine appends an ORDER BY to the caller's SQL in gstrFK02_Sql, binds the result to
' spdMain and preselects the row matching gblnFK02_initCd. btnOk_Click copies the active row of
' m_ds.Tables(0) into the mode's gusrFK02_* structure, sets gblnFK02_Select and closes; Enter,
' Escape and double-click lead to the OK or Cancel handlers.
Option Explicit On

Imports FarPoint.Win.Spread
Public Class FRM_FK02_002

#Region "定数（共通）"
    ''' <summary>
    ''' Caption for message boxes raised by the constructor and SetSpdDefine. Load, OK and the
    ''' Search routines use C_MODULE_NAME as their caption instead.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"
    ''' <summary>
    ''' Caption for message boxes raised by Load, btnOk_Click and every Search routine.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FRM_FK02_002"
#End Region

#Region "定数（画面固有）"
    ''' <summary>
    ''' Width of grid column 0. Load applies it in every mode after the Search routine has run, so
    ''' it overrides any width that routine set.
    ''' </summary>
    Private Const C_CD_WIDTH As Integer = 50
    ''' <summary>
    ''' Width of grid column 1, applied by Load in every mode. In Tanto mode column 1 holds the
    ''' abbreviation rather than a name, and it still gets this width.
    ''' </summary>
    Private Const C_NM_WIDTH As Integer = 123
    ''' <summary>
    ''' Key that ties the named style registered in SetSpdDefine to the lookup by name in Load. Both
    ''' places use this constant, so renaming it keeps them in step.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_WORDWRAP As String = "styWordWrap"

    ''' <summary>
    ''' Grid column indices for Tanto mode. ColEnd (4) equals the number of bound columns, and
    ''' SearchTanto uses it as the sheet's ColumnCount.
    ''' </summary>
    Private Enum enmTanto
        Cd          'コード
        Rm          '略称
        JigyouRm    '事業所
        BukaRm      '部課
        ColEnd
    End Enum

    ''' <summary>
    ''' Grid column indices for Buka mode. ColEnd (2) becomes the ColumnCount after binding.
    ''' </summary>
    Private Enum enmBuka
        Cd      'コード
        Rm      '略称
        ColEnd
    End Enum

    ''' <summary>
    ''' Grid column indices for Jigyou mode. They have the same two-column layout as Buka.
    ''' </summary>
    Private Enum enmJigyou
        Cd      'コード
        Rm      '略称
        ColEnd
    End Enum

    ''' <summary>
    ''' Grid column indices for Souko mode. Only code and abbreviation are shown, although
    ''' btnOk_Click reads more fields from the bound row.
    ''' </summary>
    Private Enum enmSouko
        Cd      'コード
        Rm      '略称
        ColEnd
    End Enum

    ''' <summary>
    ''' Generic two-column layout (code, name). Every mode other than Tanto, Buka, Jigyou and Souko
    ''' uses it. Load also uses it to label columns 0 and 1 in all modes.
    ''' </summary>
    Private Enum enmBnr
        Cd      'コード
        Nm      '名称
        ColEnd
    End Enum
#End Region

#Region "共有メンバー"
    ''' <summary>
    ''' Holds the query result. Tables(0) is both the grid's DataSource and the row source that
    ''' btnOk_Click reads by index. Load clears it before each query, and FormClosing disposes it.
    ''' </summary>
    Private m_ds As New DataSet
#End Region

#Region "プロパティ（クライアント値）"
#End Region

#Region "プロパティ（コンボボックス値）"
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Builds the grid setup before the form is shown. If SetSpdDefine fails, the title, position
    ''' and focus steps are skipped, but construction still completes. An exception here shows a
    ''' message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' Stays empty unless the Catch fills it. Finally uses that to decide whether to show a
        ' message.
        Dim strMsg As String = ""

        Try

            ' SetSpdDefine returns 0 on success and -255 on failure, and it shows its own message,
            ' so this only needs to stop.
            If Me.SetSpdDefine <> 0 Then Exit Sub

            'パラメータをもとに画面タイトルを作成
            Select Case genmFK02_Mode
                Case FK02Mode.Tanto
                    Me.Text = "担当者参照"
                Case FK02Mode.Buka
                    Me.Text = "部課参照"
                Case FK02Mode.Jigyou
                    Me.Text = "事業所参照"
                Case FK02Mode.Souko
                    Me.Text = "倉庫参照"
                Case FK02Mode.Tiku
                    Me.Text = "地区参照"
                Case FK02Mode.TokskBnr1
                    Me.Text = "得意先分類１参照"
                Case FK02Mode.TokskBnr2
                    Me.Text = "得意先分類２参照"
                Case FK02Mode.TokskBnr3
                    Me.Text = "得意先分類３参照"
                Case FK02Mode.TokskBnr4
                    Me.Text = "得意先分類４参照"
                Case FK02Mode.TokskBnr5
                    Me.Text = "得意先分類５参照"
                Case FK02Mode.SirskBnr1
                    Me.Text = "仕入先分類１参照"
                Case FK02Mode.SirskBnr2
                    Me.Text = "仕入先分類２参照"
                Case FK02Mode.SirskBnr3
                    Me.Text = "仕入先分類３参照"
                Case FK02Mode.SirskBnr4
                    Me.Text = "仕入先分類４参照"
                Case FK02Mode.SirskBnr5
                    Me.Text = "仕入先分類５参照"
                Case FK02Mode.HinBnr1
                    ' Titles for the six product classification modes come from the globals
                    ' gstrHIN_BNR1–6, so the caption follows whatever text those hold. The other
                    ' titles are fixed.
                    Me.Text = gstrHIN_BNR1 & "参照"
                Case FK02Mode.HinBnr2
                    Me.Text = gstrHIN_BNR2 & "参照"
                Case FK02Mode.HinBnr3
                    Me.Text = gstrHIN_BNR3 & "参照"
                Case FK02Mode.HinBnr4
                    Me.Text = gstrHIN_BNR4 & "参照"
                Case FK02Mode.HinBnr5
                    Me.Text = gstrHIN_BNR5 & "参照"
                Case FK02Mode.HinBnr6
                    Me.Text = gstrHIN_BNR6 & "参照"
                Case FK02Mode.SoukoBnr
                    Me.Text = "倉庫分類参照"
                Case FK02Mode.Kaisyu
                    Me.Text = "回収方法参照"
                Case FK02Mode.Tuka
                    Me.Text = "通貨参照"
                Case FK02Mode.MitTekiyo
                    Me.Text = "見積摘要参照"
            End Select

            '--接点位置をセット
            Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

            ' Puts initial focus on the grid so keyboard selection works right away. Load may
            ' later move focus to Cancel when no rows come back.
            Me.ActiveControl = spdMain

        Catch ex As Exception

            ' Frame 0 of StackTrace(0) is the current method. The message therefore reads:
            ' exception text, a blank line, this form's type name, then the method name (here the
            ' constructor). Every Catch in this form builds its message the same way.
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            ' The message box appears only when the Catch filled strMsg. Setting DialogResult to
            ' Abort marks construction as failed for whoever reads the dialog result.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "イベントプロシージャ定義"
    ''' <summary>
    ''' Fills the grid when the form loads. The form is disabled with a wait cursor during the
    ''' query, and Finally always restores both, even after an error.
    ''' </summary>
    Private Sub FRM_FK02_002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Finally uses this to detect an exception raised directly in Load. The Search routines
        ' report their own failures.
        Dim strMsg As String = ""

        Try

            'グリッドクリア
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Removes tables left from an earlier fill, so Tables(0), which the Search routines
            ' bind and btnOk_Click reads, refers to this load's data.
            m_ds.Tables.Clear()
            ' Empties the grid before binding. If the query fails, the sheet then shows no stale
            ' rows.
            spdMain.ActiveSheet.RowCount = 0

            ' Exactly one Search routine runs per mode. Grouped classification modes share a
            ' routine and differ only in the caller's SQL. A mode not listed here runs no query
            ' and leaves zero rows.
            Select Case genmFK02_Mode
                Case FK02Mode.Tanto
                    Call SearchTanto()
                Case FK02Mode.Buka
                    Call SearchBuka()
                Case FK02Mode.Jigyou
                    Call SearchJigyou()
                Case FK02Mode.Souko
                    Call SearchSouko()
                Case FK02Mode.Tiku
                    Call SearchTiku()
                Case FK02Mode.TokskBnr1, _
                     FK02Mode.TokskBnr2, _
                     FK02Mode.TokskBnr3, _
                     FK02Mode.TokskBnr4, _
                     FK02Mode.TokskBnr5
                    Call SearchTokskBnr()
                Case FK02Mode.SirskBnr1, _
                     FK02Mode.SirskBnr2, _
                     FK02Mode.SirskBnr3, _
                     FK02Mode.SirskBnr4, _
                     FK02Mode.SirskBnr5
                    Call SearchSirskBnr()
                Case FK02Mode.HinBnr1 _
                   , FK02Mode.HinBnr2 _
                   , FK02Mode.HinBnr3 _
                   , FK02Mode.HinBnr4 _
                   , FK02Mode.HinBnr5 _
                   , FK02Mode.HinBnr6
                    Call SearchHinBnr()
                Case FK02Mode.SoukoBnr
                    Call SearchSoukoBnr()
                Case FK02Mode.Kaisyu
                    Call SearchKaisyu()
                Case FK02Mode.Tuka
                    Call SearchTuka()
                Case FK02Mode.MitTekiyo
                    Call SearchMitTekiyo()
            End Select

            ' Runs after the Search routine, so these labels and widths for columns 0 and 1 win
            ' over anything set there. In Tanto mode, columns 2 and 3 keep the labels SearchTanto
            ' gave them.
            With spdMain.ActiveSheet
                .Columns(enmBnr.Cd).Label = "ｺｰﾄﾞ"
                .Columns(enmBnr.Cd).Width = C_CD_WIDTH
                .Columns(enmBnr.Nm).Label = "名称"
                .Columns(enmBnr.Nm).Width = C_NM_WIDTH
                ' With zero rows, RowCount - 1 would be -1 and the cell range would be invalid, so
                ' the style is applied only when data exists.
                If .RowCount > 0 Then
                    'テキスト列を折り返し表示にする
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT_WORDWRAP
                End If
                '行の高さをセット
                Dim i As Integer
                ' Each row is sized to fit its wrapped text, with 19 as the floor. For example, a
                ' preferred height of 15 becomes 19, and a two-line row preferring 34 keeps 34.
                For i = 0 To .RowCount - 1
                    .Rows(i).Height = .Rows(i).GetPreferredHeight()
                    If .Rows(i).Height < 19 Then        'デフォルトの高さより小さい場合、デフォルトの高さに設定
                        .Rows(i).Height = 19
                    End If
                Next
            End With

            ' With rows present, focus goes to the grid for selection. With none there is nothing
            ' to pick, so focus goes to the Cancel button.
            If spdMain.ActiveSheet.Rows.Count > 0 Then
                Me.ActiveControl = spdMain
            Else
                Me.ActiveControl = btnCancel
            End If

        Catch ex As Exception

            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            ' The message box only appears for exceptions raised in Load itself. A failed query
            ' has already been reported inside its Search routine.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Re-enabled in Finally so that an exception during loading never leaves the form
            ' disabled or the cursor stuck on wait.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Releases the DataSet on close. Any exception is swallowed so the form can always finish
    ''' closing.
    ''' </summary>
    Private Sub FRM_FK02_002_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'dataset開放処理
            If Not m_ds Is Nothing Then
                ' m_ds is created with the form and never set to Nothing in the shown code. The
                ' Nothing check guards the Dispose call regardless.
                m_ds.Dispose()
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Enter selects or advances focus, and Escape closes as cancel. Both set e.Handled so the key
    ''' is not processed further.
    ''' </summary>
    Private Sub FRM_FK02_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Dispatch depends on the focused control's Name string. Renaming the grid control
                ' would send Enter on the grid into the focus-move branch instead.
                Dim ctl As Control = Me.ActiveControl
                Select Case ctl.Name
                    Case "spdMain"
                        ' Enter on the grid confirms only when rows exist and a row is active.
                        ' Otherwise it takes the Cancel path, which closes without setting
                        ' gblnFK02_Select.
                        If spdMain.ActiveSheet.RowCount > 0 _
                            And spdMain.ActiveSheet.ActiveRowIndex >= 0 Then
                            Call btnOk_Click(Nothing, Nothing)
                            e.Handled = True
                        Else
                            Call btnCancel_Click(Nothing, Nothing)
                            e.Handled = True
                        End If
                    Case Else
                        'フォーカス移動
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        e.Handled = True
                End Select

            Case System.Windows.Forms.Keys.Escape
                'ｷｬﾝｾﾙボタンClick処理へ
                Call btnCancel_Click(Nothing, Nothing)
                e.Handled = True
        End Select
    End Sub
#End Region

#Region "メソッド定義"
    'スプレッドの定義
    Private Function SetSpdDefine() As Integer
        ' Returns 0 when all grid setup succeeds. intRet stays -255 if the style cannot be
        ' registered or an exception occurs, and the constructor tests only that value.
        Dim strMsg As String = ""
        Dim intRet As Integer = -255
        Try

            'スプレッドのタブ表示
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded

            'フォーカスセル枠線有効
            SpdComm.SetFocusIndicator(spdMain)

            '全体IMEModeに関する設定を行う
            SpdComm.ChangeInputmap(spdMain)

            ' Selection blocks cover whole columns. This does not affect which row is active, and
            ' the active row is what btnOk_Click reads.
            spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns

            '初期シートの参照位置としてR1C1方式へ設定実施
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'テキスト列の折り返し表示にするための設定
            If AddNamedStyle_TextWordWrap(C_STYLENAME_TEXT_WORDWRAP, strMsg) <> 0 Then Exit Try

            '行数を初期化
            spdMain.ActiveSheet.RowCount = 0

            ' Reached only after the named style was added. An early Exit Try leaves -255, and the
            ' style's error text stays in strMsg for Finally to show.
            intRet = 0
        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            ' Shows either the error text returned by AddNamedStyle_TextWordWrap or an exception
            ' message. Either way the constructor then stops its setup.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Returned after Finally, so the caller sees the result only after any message box has
        ' been dismissed.
        Return intRet
    End Function
#End Region

#Region "ボタンプロシージャ定義"
    'OKボタンClick時には、選択された情報を"g"構造体にてセットし
    'スプレッドのキーをキーとし、該当レコードを読み込み、該当項目を設定する。
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Filled only by an exception. Cancelling for lack of an active row leaves it empty and
        ' shows nothing.
        Dim strMsg As String = ""

        Try
            ' A negative active row index means no row is selected. The dialog then closes as a
            ' cancel, leaving gblnFK02_Select and every structure untouched.
            If spdMain.ActiveSheet.ActiveRowIndex < 0 Then
                Call btnCancel_Click(Nothing, Nothing)
                Exit Try
            End If

            'データソースからデータ行取得
            Dim dr As DataRow = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)

            ' dr is the row of Tables(0) at the grid's active row index. The copy is correct only
            ' while grid rows appear in the same order as the DataTable rows.
            Select Case genmFK02_Mode
                Case FK02Mode.Tanto
                    ' Tanto mode hands the row and the target structure to SetTantoRec instead of
                    ' copying fields inline.
                    SetTantoRec(dr, gusrFK02_Tanto)
                Case FK02Mode.Buka
                    ' Buka mode copies code, name, abbreviation and office code. Only code and
                    ' abbreviation were shown in the grid, so the query must also return BUKA_NM
                    ' and JIGYOU_CD.
                    gusrFK02_Buka.BUKA_CD = Trim(dr("BUKA_CD"))
                    gusrFK02_Buka.BUKA_NM = Trim(dr("BUKA_NM"))
                    gusrFK02_Buka.BUKA_RM = Trim(dr("BUKA_RM"))
                    gusrFK02_Buka.JIGYOU_CD = Trim(dr("JIGYOU_CD"))
                Case FK02Mode.Jigyou
                    gusrFK02_Jigyou.JIGYOU_CD = Trim(dr("JIGYOU_CD"))
                    gusrFK02_Jigyou.JIGYOU_NM = Trim(dr("JIGYOU_NM"))
                    gusrFK02_Jigyou.JIGYOU_RM = Trim(dr("JIGYOU_RM"))
                Case FK02Mode.Souko
                    ' Souko mode copies several columns the grid never displayed. The caller's SQL
                    ' must return each of these column names, or the indexer raises an exception
                    ' and nothing is selected.
                    gusrFK02_Souko.SOUKO_CD = Trim(dr("SOUKO_CD"))
                    gusrFK02_Souko.SOUKO_NM = Trim(dr("SOUKO_NM"))
                    gusrFK02_Souko.SOUKO_RM = Trim(dr("SOUKO_RM"))
                    gusrFK02_Souko.JIGYOU_CD = Trim(dr("JIGYOU_CD"))
                    gusrFK02_Souko.SOUKO_BNR_CD = Trim(dr("SOUKO_BNR_CD"))
                    gusrFK02_Souko.EIG_TNT_CD = Trim(dr("EIG_TNT_CD"))
                    gusrFK02_Souko.SOUKO_KBN = Trim(dr("SOUKO_KBN"))
                    ' SIYO_KBN is cast to the FKDef.genmSiyoKbn enumeration instead of being
                    ' trimmed as text.
                    gusrFK02_Souko.SIYO_KBN = CType(dr("SIYO_KBN"), FKDef.genmSiyoKbn)
                Case FK02Mode.Tiku
                    ' The Tiku, classification, collection and estimate-remark modes all read the
                    ' generic BNR_CD and BNR_NM columns. The caller's query must alias its columns
                    ' to these names.
                    gusrFK02_Tiku.BNR_CD = Trim(dr("BNR_CD"))
                    gusrFK02_Tiku.BNR_NM = Trim(dr("BNR_NM"))
                Case FK02Mode.TokskBnr1 _
                   , FK02Mode.TokskBnr2 _
                   , FK02Mode.TokskBnr3 _
                   , FK02Mode.TokskBnr4 _
                   , FK02Mode.TokskBnr5
                    ' All five customer classification modes write to the same structure. The
                    ' caller distinguishes them only through the mode it set beforehand.
                    gusrFK02_TokskBnr.BNR_CD = Trim(dr("BNR_CD"))
                    gusrFK02_TokskBnr.BNR_NM = Trim(dr("BNR_NM"))
                Case FK02Mode.SirskBnr1 _
                   , FK02Mode.SirskBnr2 _
                   , FK02Mode.SirskBnr3 _
                   , FK02Mode.SirskBnr4 _
                   , FK02Mode.SirskBnr5
                    gusrFK02_SirskBnr.BNR_CD = Trim(dr("BNR_CD"))
                    gusrFK02_SirskBnr.BNR_NM = Trim(dr("BNR_NM"))
                Case FK02Mode.HinBnr1 _
                   , FK02Mode.HinBnr2 _
                   , FK02Mode.HinBnr3 _
                   , FK02Mode.HinBnr4 _
                   , FK02Mode.HinBnr5 _
                   , FK02Mode.HinBnr6

                    ' The six product classification modes share one target structure, just as the
                    ' customer and supplier groups do.
                    gusrFK02_HinBnr.BNR_CD = Trim(dr("BNR_CD"))
                    gusrFK02_HinBnr.BNR_NM = Trim(dr("BNR_NM"))
                Case FK02Mode.SoukoBnr
                    gusrFK02_SoukoBnr.BNR_CD = Trim(dr("BNR_CD"))
                    gusrFK02_SoukoBnr.BNR_NM = Trim(dr("BNR_NM"))
                Case FK02Mode.Kaisyu
                    gusrFK02_Kaisyu.BNR_CD = Trim(dr("BNR_CD"))
                    gusrFK02_Kaisyu.BNR_NM = Trim(dr("BNR_NM"))
                Case FK02Mode.Tuka
                    ' Currency mode copies the symbol, two digit counts and the rate. These come
                    ' from columns the grid did not show.
                    gusrFK02_Tuka.TUKA_CD = Trim(dr("TUKA_CD"))
                    gusrFK02_Tuka.TUKA_NM = Trim(dr("TUKA_NM"))
                    gusrFK02_Tuka.TUKA_KIGO = Trim(dr("TUKA_KIGO"))
                    ' CInt and CDec raise an exception on a DBNull or non-numeric value. The Catch
                    ' then shows the message, and the flag and Close below are skipped, so the
                    ' dialog stays open.
                    gusrFK02_Tuka.TANKA_KETA = CInt(dr("TANKA_KETA"))
                    gusrFK02_Tuka.KIN_KETA = CInt(dr("KIN_KETA"))
                    gusrFK02_Tuka.RATE = CDec(dr("RATE"))
                Case FK02Mode.MitTekiyo
                    gusrFK02_MitTekiyo.BNR_CD = Trim(dr("BNR_CD"))
                    gusrFK02_MitTekiyo.BNR_NM = Trim(dr("BNR_NM"))
            End Select
            ' Set only after every field has been copied. A failure partway through leaves it
            ' unset, even though some structure fields may already have been overwritten.
            gblnFK02_Select = True

            ' Closing runs FormClosing, which disposes m_ds. The DataRow has already been read by
            ' this point.
            Me.Close()


        Catch ex As Exception

            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                ' The form stays open after an error, so the user can try another row or cancel.
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes without touching gblnFK02_Select or any structure. Escape, Enter on an empty grid and
    ''' OK with no active row all end here.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "データ取得関数"
    'データ検索処理
    Private Sub SearchTanto()

        ' Appends ORDER BY TN.TAN_CD to the caller's SQL, so that query must define the table
        ' alias TN. The result is bound to the four Tanto columns.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try
            ' The result is filled into m_ds with an empty table name argument. The lines below
            ' then read the first table of m_ds.
            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY TN.TAN_CD ", _
                                             m_ds, "")

            ' Only 0 and Com01Err.Inv count as usable results. Any other value sets a message and
            ' skips binding, leaving the grid empty.
            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Binding replaces the sheet's contents with the DataTable. RowCount then follows the
            ' number of fetched rows.
            With spdMain.ActiveSheet

                '取得件数の1行目を編集処理
                .DataSource = m_ds.Tables(0)

                ''''''''''''''''DataSource利用''''''''''''''''
                .BindDataColumn(enmTanto.Cd, "TAN_CD")
                ' BindDataColumn maps a grid column index to a DataTable column by name. A name
                ' missing from the query result breaks the binding.
                .BindDataColumn(enmTanto.Rm, "TAN_RM")
                .BindDataColumn(enmTanto.JigyouRm, "JIGYOU_RM")
                .BindDataColumn(enmTanto.BukaRm, "BUKA_RM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmTanto.ColEnd
                ' ColumnCount has just been cut to ColEnd (4), dropping columns added for unbound
                ' fields. Columns 0 through 3 are made visible.
                .Columns(enmTanto.Cd, enmTanto.BukaRm).Visible = True
                If .ColumnCount > enmTanto.ColEnd Then
                    ' Any columns at index ColEnd or beyond would be hidden rather than removed.
                    .Columns(enmTanto.ColEnd, (.ColumnCount - 1)).Visible = False
                End If
                ' Tanto-only labels and widths for the office and section columns. Load relabels
                ' columns 0 and 1 afterwards.
                .Columns(enmTanto.JigyouRm).Label = "事業所"
                .Columns(enmTanto.JigyouRm).Width = 70
                .Columns(enmTanto.BukaRm).Label = "部課"
                .Columns(enmTanto.BukaRm).Width = 70

                ' When the caller passes a starting code, the first row whose code cell text
                ' matches it exactly becomes active and scrolls to the top-left. For example,
                ' "005" matches a cell showing "005" but not "5". With no match, the default
                ' active row stays.
                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmTanto.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If

            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchBuka()

        ' Appends ORDER BY BUKA_CD and binds code and abbreviation. The other Buka fields that
        ' btnOk_Click reads stay only in the DataTable.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY BUKA_CD ", _
                                             m_ds, "")

            ' An unusable result skips binding, so the grid stays at the zero rows Load set, and
            ' Load then focuses Cancel.
            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "部課マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBuka.Cd, "BUKA_CD")
                .BindDataColumn(enmBuka.Rm, "BUKA_RM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBuka.ColEnd
                ' After ColumnCount is set to 2, only the code and abbreviation columns remain,
                ' and both are made visible.
                .Columns(enmBuka.Cd, enmBuka.Rm).Visible = True
                If .ColumnCount > enmBuka.ColEnd Then
                    .Columns(enmBuka.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                ' Preselection compares the displayed code text. A code that the grid formats
                ' differently from gblnFK02_initCd will not match.
                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBuka.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'データ検索処理
    Private Sub SearchJigyou()

        ' Appends ORDER BY JIGYOU_CD and binds code and abbreviation. This follows the same result
        ' check and preselection as the other routines.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY JIGYOU_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmJigyou.Cd, "JIGYOU_CD")
                .BindDataColumn(enmJigyou.Rm, "JIGYOU_RM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmJigyou.ColEnd
                ' Two visible columns remain after trimming to ColEnd. Load then gives them the
                ' generic code and name labels.
                .Columns(enmJigyou.Cd, enmJigyou.Rm).Visible = True
                If .ColumnCount > enmJigyou.ColEnd Then
                    .Columns(enmJigyou.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmJigyou.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'データ検索処理
    Private Sub SearchSouko()

        ' Appends ORDER BY SO.SOUKO_CD, so the caller's query must define the alias SO. Only code
        ' and abbreviation are bound.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY SO.SOUKO_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "倉庫マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmSouko.Cd, "SOUKO_CD")
                .BindDataColumn(enmSouko.Rm, "SOUKO_RM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmSouko.ColEnd
                ' The extra warehouse fields that btnOk_Click copies are not grid columns. They
                ' are read from the bound DataTable row instead.
                .Columns(enmSouko.Cd, enmSouko.Rm).Visible = True
                If .ColumnCount > enmSouko.ColEnd Then
                    .Columns(enmSouko.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmSouko.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchTiku()
        ' Orders by TIKU_CD but binds BNR_CD and BNR_NM. The query must provide TIKU_CD for
        ' sorting and the two generic names for display and for btnOk_Click.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY TIKU_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "地区マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                ' Uses the generic code and name layout, as do all the routines that follow.
                .BindDataColumn(enmBnr.Cd, "BNR_CD")
                .BindDataColumn(enmBnr.Nm, "BNR_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchTokskBnr()
        ' One routine serves all five customer classification modes. Only the caller's SQL
        ' differs, and it must order by TOKSK_BNR_CD.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY TOKSK_BNR_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "得意先分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")
                .BindDataColumn(enmBnr.Nm, "BNR_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                ' A matching row becomes active, so Enter or OK confirms it without any further
                ' click.
                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchSirskBnr()
        ' Serves all five supplier classification modes. Its query must expose SIRSK_BNR_CD for
        ' ordering and BNR_CD and BNR_NM for binding.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY SIRSK_BNR_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "仕入先分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")
                .BindDataColumn(enmBnr.Nm, "BNR_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchHinBnr()
        ' Serves all six product classification modes. Here the grid shows the generic code and
        ' name, while the title uses the gstrHIN_BNR text.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY HIN_BNR_CD ", _
                                             m_ds, "")

            ' On failure the message refers to the product classification master, whichever of the
            ' six modes is active.
            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "商品分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")
                .BindDataColumn(enmBnr.Nm, "BNR_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchSoukoBnr()
        ' Warehouse classification list. It is ordered by SOUKO_BNR_CD and bound through the
        ' generic BNR columns.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY SOUKO_BNR_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "倉庫分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")
                .BindDataColumn(enmBnr.Nm, "BNR_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchKaisyu()
        ' Collection method list. It is ordered by KAISYU_CD and bound through the generic BNR
        ' columns, which btnOk_Click also reads.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY KAISYU_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "回収方法マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")
                .BindDataColumn(enmBnr.Nm, "BNR_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchTuka()
        ' Appends ORDER BY A.TUKA_CD, so the query must define the alias A. It binds TUKA_CD and
        ' TUKA_NM into the generic two-column layout.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY A.TUKA_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "通貨マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "TUKA_CD")
                .BindDataColumn(enmBnr.Nm, "TUKA_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                ' Symbol, digit counts and rate do not appear in the grid. btnOk_Click still reads
                ' them from the same DataTable row, so the query must return them.
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchMitTekiyo()
        ' Estimate remark list. It is ordered by MITTEKI_CD and bound through the generic BNR
        ' columns.
        Dim strMsg As String = ""

        Dim enmRtn As Com01Def.Com01Err

        Try

            enmRtn = gcnnMain.ExecuteAdapter(gstrFK02_Sql & " ORDER BY MITTEKI_CD ", _
                                             m_ds, "")

            If enmRtn <> 0 And enmRtn <> Com01Def.Com01Err.Inv Then
                strMsg = "見積摘要マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With spdMain.ActiveSheet

                ''''''''''''''''DataSource利用''''''''''''''''
                '取得データ設定
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")
                .BindDataColumn(enmBnr.Nm, "BNR_NM")
                'バインド対象ではないカラムを制御
                .ColumnCount = enmBnr.ColEnd
                .Columns(enmBnr.Cd, enmBnr.Nm).Visible = True
                If .ColumnCount > enmBnr.ColEnd Then
                    .Columns(enmBnr.ColEnd, (.ColumnCount - 1)).Visible = False
                End If

                ' Identical preselection to the other routines. Only the first matching row is
                ' used, so duplicate codes after it are never selected automatically.
                If gblnFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        If .Cells(i, enmBnr.Cd).Text = gblnFK02_initCd Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "Spreadプロシージャ定義"

    ''' <summary>
    ''' A double-click confirms whichever row is active at that moment, exactly as pressing the OK
    ''' button would.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        '選択ボタン押下時と同様に行う
        Call btnOk_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "内部メソッド定義"

    ''' <summary>
    ''' Builds a read-only, word-wrapping text style and registers it on spdMain under PI_StyleName.
    ''' Returns 0 on success, or -255 with the exception text in PO_ErrMsg.
    ''' </summary>
    Private Function AddNamedStyle_TextWordWrap(ByVal PI_StyleName As String, _
                                                ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            ' Cleared first so the caller's check on its message variable sees text only when this
            ' function fails.
            PO_ErrMsg = ""

            Dim cellTypeCommon As New FarPoint.Win.Spread.CellType.TextCellType
            With cellTypeCommon
                .AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.AllCases
                .CharacterCasing = CharacterCasing.Normal
                .CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.AllCharacters
                .DropDownButton = False
                ' Caps typed input at 255 characters. The cells are set to Locked by the style
                ' below.
                .MaxLength = 255
                ' WordWrap lets GetPreferredHeight in Load grow rows for long names instead of
                ' clipping them.
                .WordWrap = True
            End With

            Dim styName As New FarPoint.Win.Spread.NamedStyle(PI_StyleName)
            With styName
                .CellType = cellTypeCommon
                .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Locked = True
                .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            End With
            ' The style must be registered here before Load refers to it by name through
            ' StyleName.
            spdMain.NamedStyles.Add(styName)

            intRet = 0
        Catch ex As Exception
            Dim objStackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        End Try
        ' Returns after the Catch without showing anything. SetSpdDefine decides whether and how
        ' to display PO_ErrMsg.
        Return intRet
    End Function
#End Region

End Class
