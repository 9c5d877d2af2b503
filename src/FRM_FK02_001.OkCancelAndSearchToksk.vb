' Handles the OK and Cancel buttons of a search form and builds the search query whose rows the
' form lists. SearchToksk and SearchSeqsk join three parts: a SELECT prefix, the base query held
' in FK02.gstrFK02_Sql, and AND conditions taken from the form's controls and fields. They then
' fill m_ds through FK01.gcnnMain.ExecuteAdapter. On OK, the row under the active cell of spdMain
' is read from m_ds.Tables(0) and copied into the FK02 record for the current mode,
' FK02.gblnFK02_Select is set to True and the form closes. Cancel sets that flag to False, and
' each handler's errors are caught and shown in one exclamation message box from its Finally
' block.
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "ボタンイベント"

    ''' <summary>1.3.1 OKボタン処理</summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        ' Stays empty unless the Catch block fills it; the Finally block shows a message only when
        ' it is non-empty, so the early Exit Sub paths show nothing.
        Dim wstrMsg As String = ""  'エラーメッセージ
        Dim wRow As DataRow         'スプレッドの行
        Try
            'データセットのチェック
            If m_ds.Tables.Count = 0 Then
                ' With no table or no rows the handler returns silently, leaving the selection
                ' flag untouched and the form open.
                Exit Sub
            End If
            If m_ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            '変数にコピー
            FK02.genmFK02_Mode = m_iniFK02Mode
            ' FK02.genmFK02_Mode and FK02.gstrFK02_Sql are taken from m_iniFK02Mode and m_iniSql
            ' before the Select Case, so the branch below follows m_iniFK02Mode. The sheet's
            ' active row index is then used directly as the index into m_ds.Tables(0), so sheet
            ' rows must be in the same order as table rows; an index past the last row throws into
            ' the Catch block.
            FK02.gstrFK02_Sql = m_iniSql

            'スプレッドから取得
            wRow = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)

            'モードによって処理を変更
            Select Case FK02.genmFK02_Mode
                ' Toksk and Seqsk share SetTokskRec and differ only in the FK02 record filled;
                ' Sirsk and Sihsk share SetSirskRec the same way.
                Case FK02.FK02Mode.Toksk
                    'レコードセット
                    Call FK02.SetTokskRec(wRow, FK02.genmFK02_Mode, FK02.gusrFK02_Toksk)
                Case FK02.FK02Mode.Seqsk
                    Call FK02.SetTokskRec(wRow, FK02.genmFK02_Mode, FK02.gusrFK02_Seqsk)
                Case FK02.FK02Mode.Sirsk
                    Call FK02.SetSirskRec(wRow, FK02.genmFK02_Mode, FK02.gusrFK02_Sirsk)
                Case FK02.FK02Mode.Sihsk
                    Call FK02.SetSirskRec(wRow, FK02.genmFK02_Mode, FK02.gusrFK02_Sihsk)
                ' The remaining modes copy columns one by one through Trim, while SIYO_KBN is cast
                ' straight to FKDef.genmSiyoKbn. A wrong column name makes Item throw, which lands
                ' in the Catch block with the flag unchanged and the form still open.
                Case FK02.FK02Mode.Nounyu
                    FK02.gusrFK02_Nounyu.NOUNYU_CD = Trim(wRow.Item("NOUNYU_CD"))
                    FK02.gusrFK02_Nounyu.NOUNYU_NM1 = Trim(wRow.Item("NOUNYU_NM1"))
                    FK02.gusrFK02_Nounyu.NOUNYU_NM2 = Trim(wRow.Item("NOUNYU_NM2"))
                    FK02.gusrFK02_Nounyu.TOKSK_CD = Trim(wRow.Item("TOKSK_CD"))
                    FK02.gusrFK02_Nounyu.NOUNYU_RM = Trim(wRow.Item("NOUNYU_RM"))
                    FK02.gusrFK02_Nounyu.POST_NO = Trim(wRow.Item("POST_NO"))
                    FK02.gusrFK02_Nounyu.ADR1 = Trim(wRow.Item("ADR1"))
                    FK02.gusrFK02_Nounyu.ADR2 = Trim(wRow.Item("ADR2"))
                    FK02.gusrFK02_Nounyu.ADR3 = Trim(wRow.Item("ADR3"))
                    FK02.gusrFK02_Nounyu.ADR4 = Trim(wRow.Item("ADR4"))
                    FK02.gusrFK02_Nounyu.TELNO = Trim(wRow.Item("TELNO"))
                    FK02.gusrFK02_Nounyu.FAXNO = Trim(wRow.Item("FAXNO"))
                    FK02.gusrFK02_Nounyu.JIGYOU_CD = Trim(wRow.Item("JIGYOU_CD"))
                    FK02.gusrFK02_Nounyu.GOTANTOU = Trim(wRow.Item("GOTANTOU"))
                    FK02.gusrFK02_Nounyu.SIYO_KBN = CType(wRow.Item("SIYO_KBN"), FKDef.genmSiyoKbn)
                Case FK02.FK02Mode.Chokuso
                    FK02.gusrFK02_Chokuso.CHOKUSO_CD = Trim(wRow.Item("CHOKUSO_CD"))
                    FK02.gusrFK02_Chokuso.CHOKUSO_NM1 = Trim(wRow.Item("CHOKUSO_NM1"))
                    FK02.gusrFK02_Chokuso.CHOKUSO_NM2 = Trim(wRow.Item("CHOKUSO_NM2"))
                    FK02.gusrFK02_Chokuso.SIRSK_CD = Trim(wRow.Item("SIRSK_CD"))
                    FK02.gusrFK02_Chokuso.CHOKUSO_RM = Trim(wRow.Item("CHOKUSO_RM"))
                    FK02.gusrFK02_Chokuso.POST_NO = Trim(wRow.Item("POST_NO"))
                    FK02.gusrFK02_Chokuso.ADR1 = Trim(wRow.Item("ADR1"))
                    FK02.gusrFK02_Chokuso.ADR2 = Trim(wRow.Item("ADR2"))
                    FK02.gusrFK02_Chokuso.ADR3 = Trim(wRow.Item("ADR3"))
                    FK02.gusrFK02_Chokuso.ADR4 = Trim(wRow.Item("ADR4"))
                    FK02.gusrFK02_Chokuso.TELNO = Trim(wRow.Item("TELNO"))
                    FK02.gusrFK02_Chokuso.FAXNO = Trim(wRow.Item("FAXNO"))
                    FK02.gusrFK02_Chokuso.JIGYOU_CD = Trim(wRow.Item("JIGYOU_CD"))
                    FK02.gusrFK02_Chokuso.SIYO_KBN = CType(wRow.Item("SIYO_KBN"), FKDef.genmSiyoKbn)
                Case FK02.FK02Mode.Unsou
                    FK02.gusrFK02_Unsou.UNSOU_CD = Trim(wRow.Item("UNSOU_CD"))
                    FK02.gusrFK02_Unsou.UNSOU_NM = Trim(wRow.Item("UNSOU_NM"))
                ' Soufu reads ADR1 and ADR2 only, with no ADR3, ADR4 or FAXNO columns.
                Case FK02.FK02Mode.Soufu
                    FK02.gusrFK02_Soufu.SOUFU_CD = Trim(wRow.Item("SOUFU_CD"))
                    FK02.gusrFK02_Soufu.SOUFU_NM1 = Trim(wRow.Item("SOUFU_NM1"))
                    FK02.gusrFK02_Soufu.SOUFU_NM2 = Trim(wRow.Item("SOUFU_NM2"))
                    FK02.gusrFK02_Soufu.SOUFU_RM = Trim(wRow.Item("SOUFU_RM"))
                    FK02.gusrFK02_Soufu.POST_NO = Trim(wRow.Item("POST_NO"))
                    FK02.gusrFK02_Soufu.ADR1 = Trim(wRow.Item("ADR1"))
                    FK02.gusrFK02_Soufu.ADR2 = Trim(wRow.Item("ADR2"))
                    FK02.gusrFK02_Soufu.TELNO = Trim(wRow.Item("TELNO"))
                Case FK02.FK02Mode.Hin
                    'レコードセット
                    Call FK02.SetHinRec(wRow, FK02.gusrFK02_Hin)
                Case FK02.FK02Mode.Tekiyou
                    FK02.gusrFK02_Tekiyou.TEKI_CD = Trim(wRow.Item("TEKI_CD"))
                    FK02.gusrFK02_Tekiyou.TEKI_NM1 = Trim(wRow.Item("TEKI_NM1"))
                    FK02.gusrFK02_Tekiyou.TEKI_NM2 = Trim(wRow.Item("TEKI_NM2"))
                Case FK02.FK02Mode.Koza
                    FK02.gusrFK02_Koza.KOZA_CD = Trim(wRow.Item("KOZA_CD"))
                    FK02.gusrFK02_Koza.BANK_CD = Trim(wRow.Item("BANK_CD"))
                    FK02.gusrFK02_Koza.SITEN_CD = Trim(wRow.Item("SITEN_CD"))
                    ' KOZA_SYU goes through CInt before the enum cast, unlike SIYO_KBN in the
                    ' other branches.
                    FK02.gusrFK02_Koza.KOZA_SYU = CType(CInt(wRow.Item("KOZA_SYU")), FKDef.genmKozaSyu)
                    FK02.gusrFK02_Koza.KOZA_SYU_NM = Trim(wRow.Item("KOZA_SYU_NM"))
                    FK02.gusrFK02_Koza.KOZA_NO = Trim(wRow.Item("KOZA_NO"))
                    FK02.gusrFK02_Koza.KOZA_NM = Trim(wRow.Item("KOZA_NM"))
                    FK02.gusrFK02_Koza.BANK_KM = Trim(wRow.Item("BANK_KM"))
                    FK02.gusrFK02_Koza.SITEN_KM = Trim(wRow.Item("SITEN_KM"))
                    FK02.gusrFK02_Koza.KANAMEIGI = Trim(wRow.Item("KANAMEIGI"))
                    FK02.gusrFK02_Koza.YAYOI_HJO = Trim(wRow.Item("YAYOI_HJO"))
                    FK02.gusrFK02_Koza.BUGYO_HJO = Trim(wRow.Item("BUGYO_HJO"))
                    FK02.gusrFK02_Koza.DAIJIN_HJO = Trim(wRow.Item("DAIJIN_HJO"))
                Case FK02.FK02Mode.Busyo
                    ' The row's BUSYO_CD and BUSYO_NM columns fill the record's BNR_CD and BNR_NM
                    ' fields, so the column names differ from the field names here.
                    FK02.gusrFK02_Busyo.BNR_CD = Trim(wRow.Item("BUSYO_CD"))
                    FK02.gusrFK02_Busyo.BNR_NM = Trim(wRow.Item("BUSYO_NM"))
                ' Toksk_2 copies nothing, yet the flag below is still set to True and the form
                ' closes.
                Case FK02.FK02Mode.Toksk_2

            End Select

            ' Reached only when the copy above raised no exception, so a True flag means the
            ' record for the current mode was filled from the chosen row.
            FK02.gblnFK02_Select = True

            'フォームを閉じる
            Me.Close()

        Catch ex As Exception
            'エラー処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is this handler itself, so the message names btnOk_Click
            ' and its type rather than the method where the exception arose.
            wstrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + st.GetMethod().Name

        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>1.3.2 キャンセルボタン処理</summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Clearing the flag tells the caller to ignore the FK02 records, whatever they currently
        ' hold.
        FK02.gblnFK02_Select = False
        Me.Close()
    End Sub

#End Region

#Region "SQL作成メソッド"

    ''' <summary>1.3.7 SQL文生成処理</summary>
    Private Sub SearchToksk(ByRef PI_Bassui As String())

        ' Collects the AND conditions; every piece starts with a space and AND, so
        ' FK02.gstrFK02_Sql has to end inside a WHERE clause for the joined text to parse.
        Dim wstrKen As String = ""
        Dim wstrTop As String = ""
        Dim wstrSSql As String = ""
        Dim wiResult As Com01Def.Com01Err
        Dim wstrMsg As String = ""

        Try
            'Top Nの指定がなければ制御を加える
            If FK02.gstrFK02_Top = 0 Then
                ' The trailing comma after TK.* means FK02.gstrFK02_Sql must begin with more
                ' select columns; with FK02.gstrFK02_Top = 50 the prefix reads SELECT TOP 50 TK.*,
                ' and 0 means no row limit.
                wstrTop = wstrTop + "SELECT TK.*, "
            Else
                wstrTop = wstrTop + "SELECT TOP " + CStr(FK02.gstrFK02_Top) + " TK.*, "
            End If

            '事業所コードが指定されていればループ中で抽出条件及び所有者の変換を行う
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    ' Rows with an empty JIGYOU_CD are kept alongside rows matching the selected
                    ' Tag code; single quotes in the Tag are doubled.
                    wstrKen = wstrKen + " AND (TK.JIGYOU_CD = '" + Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") + "' OR TK.JIGYOU_CD = '')"
                End If
            End If

            ' Each non-empty term in PI_Bassui adds its own AND condition, so a row must match
            ' every term; empty terms are skipped. Terms pass through Com06.Com06_ForSql and get
            ' m_TopWiidCard in front and % behind, e.g. term AB gives TK.TOKSK_CD LIKE
            ' '<m_TopWiidCard>AB%'.
            Select Case m_Aimai
                Case enmAimai.Cd : '引数が数値の場合はコード検索とする
                    'LIKE検索
                    For Each wstrDecData As String In PI_Bassui
                        If wstrDecData <> "" Then
                            wstrKen = wstrKen & " AND (TK.TOKSK_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km '引数に文字が入ってる場合にはフリガナ検索に変更
                    For Each wstrDecData As String In PI_Bassui
                        If wstrDecData <> "" Then
                            ' LOWER on both sides with Japanese_CI_AS_KS ignores letter case but
                            ' keeps kana types apart, so hiragana and katakana spellings do not
                            ' match each other.
                            wstrKen = wstrKen & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm '引数に文字が入ってる場合には名称検索に変更
                    For Each wstrDecData As String In PI_Bassui
                        If wstrDecData <> "" Then
                            ' A term matches when either TOKSK_NM1 or TOKSK_NM2 fits it.
                            wstrKen = wstrKen & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(TK.TOKSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

            End Select
            'カナの複数条件を検索
            If m_kensakuKana.Length > 0 Then
                ' Unlike PI_Bassui, the m_kensakuKana prefixes are joined with OR into one AND
                ' group: {ア, カ} gives AND ( (TK.TOKSK_KM LIKE 'ア%' ...) OR (TK.TOKSK_KM LIKE 'カ%'
                ' ...) ). Length is read directly, so m_kensakuKana must not be Nothing.
                Dim w_Ken_Kana As String = ""

                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        w_Ken_Kana = " (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(i), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        w_Ken_Kana = w_Ken_Kana & " OR (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(i), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                wstrKen = wstrKen & " AND (" & w_Ken_Kana & ") "
            End If
            ' Both boxes checked adds no GAIKOKU_FL condition; exactly one checked restricts rows
            ' to that flag value.
            If chkGaikoku_No.Checked And chkGaikoku_Yes.Checked Then
                'すべて検索
                '処理無し
            ElseIf chkGaikoku_No.Checked Then
                wstrKen = wstrKen & " AND (TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi & ") "
            ElseIf chkGaikoku_Yes.Checked Then
                wstrKen = wstrKen & " AND (TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari & ") "
            Else
                '両方を除外しようとしている場合は有り得ない条件をセット
                wstrKen = wstrKen & " AND (TK.GAIKOKU_FL = -1) "
            End If

            ' Prefix, base query and conditions are joined here; the ORDER BY text below is
            ' appended with no leading space of its own.
            wstrSSql = wstrTop + FK02.gstrFK02_Sql + wstrKen

            ' cboSortKey index 1 sorts by TOKSK_KM, any other index (including -1 with nothing
            ' selected) by TOKSK_CD; cboSortType index 1 gives DESC, anything else ASC.
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            ' Fills m_ds, which btnOk_Click later reads through Tables(0).
            wiResult = FK01.gcnnMain.ExecuteAdapter(wstrSSql, m_ds, "")

            '正常に読み込めたかチェック
            If wiResult <> Com01Def.Com01Err.Ok And _
               wiResult <> Com01Def.Com01Err.Inv Then
                ' Ok and Inv both count as success, so only other result codes produce this
                ' message.
                wstrMsg = "得意先マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            'エラー処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' As in btnOk_Click, frame 0 names this method, not the one where the exception arose.
            wstrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + st.GetMethod().Name

        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>2.1.7 SQL文生成処理(請求先取得)</summary>
    Private Sub SearchSeqsk(ByRef PI_Bassui As String())

        ' Builds the same query as SearchToksk step for step, over the same TK columns and
        ' controls; only the failure message differs, so any change to the query text needs making
        ' in both methods.
        Dim wstrKen As String = ""
        Dim wstrTop As String = ""
        Dim wstrSSql As String = ""

        Dim wiResult As Com01Def.Com01Err
        Dim wstrMsg As String = ""

        Try
            'Top Nの指定がなければ制御を加える
            If FK02.gstrFK02_Top = 0 Then
                ' Same prefix rule as SearchToksk: 0 means no TOP limit, and the trailing comma
                ' expects more columns from FK02.gstrFK02_Sql.
                wstrTop = wstrTop + "SELECT TK.*, "
            Else
                wstrTop = wstrTop + "SELECT TOP " + CStr(FK02.gstrFK02_Top) + " TK.*, "
            End If

            '事業所コードが指定されていればループ中で抽出条件及び所有者の変換を行う
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    wstrKen = wstrKen + " AND (TK.JIGYOU_CD = '" + Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") + "' OR TK.JIGYOU_CD = '')"
                End If
            End If

            ' Term handling matches SearchToksk: each non-empty term is one more AND condition,
            ' framed by m_TopWiidCard and %.
            Select Case m_Aimai
                Case enmAimai.Cd : '引数が数値の場合はコード検索とする
                    'LIKE検索
                    For Each wstrDecData As String In PI_Bassui
                        If wstrDecData <> "" Then
                            wstrKen = wstrKen & " AND (TK.TOKSK_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km '引数に文字が入ってる場合にはフリガナ検索に変更
                    For Each wstrDecData As String In PI_Bassui
                        If wstrDecData <> "" Then
                            wstrKen = wstrKen & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm '引数に文字が入ってる場合には名称検索に変更
                    For Each wstrDecData As String In PI_Bassui
                        If wstrDecData <> "" Then
                            wstrKen = wstrKen & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(TK.TOKSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(wstrDecData, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next


            End Select
            'カナの複数条件を検索
            If m_kensakuKana.Length > 0 Then
                ' Kana prefixes are OR-joined into a single AND group, as in SearchToksk.
                Dim w_Ken_Kana As String = ""

                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        w_Ken_Kana = " (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(i), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        w_Ken_Kana = w_Ken_Kana & " OR (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(i), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                wstrKen = wstrKen & " AND (" & w_Ken_Kana & ") "
            End If
            If chkGaikoku_No.Checked And chkGaikoku_Yes.Checked Then
                'すべて検索
                '処理無し
            ElseIf chkGaikoku_No.Checked Then
                wstrKen = wstrKen & " AND (TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi & ") "
            ElseIf chkGaikoku_Yes.Checked Then
                wstrKen = wstrKen & " AND (TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari & ") "
            Else
                '両方を除外しようとしている場合は有り得ない条件をセット
                wstrKen = wstrKen & " AND (TK.GAIKOKU_FL = -1) "
            End If
            ' Joined the same way as in SearchToksk, with the ORDER BY chosen below appended
            ' directly.
            wstrSSql = wstrTop + FK02.gstrFK02_Sql + wstrKen

            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    wstrSSql = wstrSSql & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            ' Fills m_ds for btnOk_Click to read through Tables(0).
            wiResult = FK01.gcnnMain.ExecuteAdapter(wstrSSql, m_ds, "")

            '正常に読み込めたかチェック
            If wiResult <> Com01Def.Com01Err.Ok And _
               wiResult <> Com01Def.Com01Err.Inv Then
                ' Ok and Inv both pass; this message carries a bracketed suffix that sets it apart
                ' from SearchToksk's.
                wstrMsg = "得意先マスタの読み込みに失敗しました。（請求先取得）"
            End If

        Catch ex As Exception
            'エラー処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + st.GetMethod().Name

        Finally
            ' Shown only when the query returned another result code or an exception was caught.
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

End Class
