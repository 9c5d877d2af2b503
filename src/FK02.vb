' Looks up customer, billing-customer and supplier master rows for the company in gstrKaiCd,
' either by reading one code directly or through the FRM_FK02_001 picker dialog. Each search sets
' genmFK02_Mode, builds SQL by string concatenation, then branches on PI_ShowDisp: the dialog path
' stores the SQL in gstrFK02_Sql, clears gblnFK02_Select and checks it after ShowDialog, while the
' direct path runs the query through gcnnMain.ExecuteAdapter and copies the first row into the
' matching public record. Callers read the result from gusrFK02_Toksk, gusrFK02_Seqsk or
' gusrFK02_Sirsk once a search returns 0.
Partial Public Module FK02

    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"     'MsgBoxタイトル

    ''' <summary>
    ''' Used as the caption of the error message box in each of the three search functions.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_FK02"          'モジュール名

    ''' <summary>
    ''' Written by each search before it builds its SQL and passed to SetTokskRec, which uses it to
    ''' decide where the billing-customer columns come from.
    ''' </summary>
    Public genmFK02_Mode As FK02Mode
    ''' <summary>
    ''' Each dialog search sets this to False just before ShowDialog, so after the dialog closes
    ''' only a True value makes the search return 0; anything else returns 100.
    ''' </summary>
    Public gblnFK02_Select As Boolean                           '選択判定
    Public gblnFK02_initCd As String                            '初期値コード
    ''' <summary>
    ''' Holds the SQL text built in dialog mode; because the SELECT keyword is added only in direct
    ''' mode, this text starts at the joined column list and is not a complete statement by itself.
    ''' </summary>
    Public gstrFK02_Sql As String                               '表示用SQL

    ''' <summary>
    ''' Filled by FK02_Search_Toksk; it is initialized at the start of every call, so after a failed
    ''' or cancelled search it holds no earlier selection.
    ''' </summary>
    Public gusrFK02_Toksk As gtypToksk_Rec                      '選択された得意先レコード

    ''' <summary>
    ''' Same record type as gusrFK02_Toksk; FK02_Search_Seqsk fills it with SetTokskRec in Seqsk
    ''' mode, which copies the row's own code and names into the SEQSK fields.
    ''' </summary>
    Public gusrFK02_Seqsk As gtypToksk_Rec                      '選択された請求先レコード
    ''' <summary>仕入先マスタレコード（仕入先集計）</summary>
    Public gusrFK02_Sirsk As gtypSirsk_Rec                      '選択された仕入先レコード

    ''' <summary>仕入先マスタレコード（発注仕入先）</summary>
    Public gusrFK02_Sihsk As gtypSirsk_Rec                      '選択された仕入先レコード

    Public gusrFK02_Nounyu As gtypNounyu_Rec                     '選択された納入場所レコード 
    Public gusrFK02_Chokuso As gtypChokuso_Rec                   '選択された直送レコード
    Public gusrFK02_Unsou As gtypUnsou_Rec                      '選択された運送レコード
    Public gusrFK02_Soufu As gtypSoufu_Rec                      '選択された送り先レコード
    Public gusrFK02_Hin As gtypHin_Rec                          '選択された品名レコード
    Public gusrFK02_Tekiyou As gtypTekiyou_Rec                  '選択された摘要レコード
    Public gusrFK02_Tanto As gtypTanto_Rec                      '選択された担当レコード
    Public gusrFK02_Buka As gtypBuka_Rec                        '選択された部課レコード
    Public gusrFK02_Jigyou As gtypJigyou_Rec                    '選択された事業所レコード
    Public gusrFK02_Souko As gtypSouko_Rec                      '選択された倉庫レコード
    Public gusrFK02_Tiku As gtypBnr_Rec                         '選択された地区レコード
    Public gusrFK02_TokskBnr As gtypBnr_Rec                     '選択された得意先部課（営業所）レコード
    Public gusrFK02_SirskBnr As gtypBnr_Rec                     '選択された仕入先部課（営業所）レコード
    Public gusrFK02_HinBnr As gtypBnr_Rec                       '選択された品名部課（営業所）レコード
    Public gusrFK02_SoukoBnr As gtypBnr_Rec
    Public gusrFK02_Koza As gtypKoza_Rec                        '選択された口座レコード
    Public gusrFK02_Kaisyu As gtypBnr_Rec                       '選択された回収条件レコード
    Public gusrFK02_Tuka As gTypTuka_Rec                        '選択された通貨レコード
    Public gusrFK02_Busyo As gTypBnr_Rec                        '選択された部所レコード
    Public gusrFK02_MitTekiyo As gTypBnr_Rec                    '選択された未払摘要レコード

    Public gstrFK02_Top As Integer = 0                          '取得先頭行

    ''' <summary>開始コード</summary>
    Public gusrFK02_TokskCdTop As String                        '得意先コードトップ
    ''' <summary>
    ''' FK02_Search_Sirsk trims this on entry and clears it in its Finally block, so a value set by
    ''' a caller lasts for one supplier search only.
    ''' </summary>
    Public gusrFK02_SirskCdTop As String                        '仕入先コードトップ
    Public gusrFK02_NounyuCdTop As String                       '納入場所コードトップ
    Public gusrFK02_ChokusoCdTop As String                      '直送コードトップ
    Public gusrFK02_HinCdTop As String                          '品名コードトップ

    ''' <summary>開始得意先コード</summary>
    Public gusrFK02_HinOutTokskCd As String
    ''' <summary>開始仕入先コード</summary>
    Public gusrFK02_HinOutSirskCd As String


    ''' <summary>
    ''' 得意先マスタ検索
    ''' </summary>
    ''' <param name="PI_TokskCd">得意先マスタコード</param>
    ''' <param name="PI_ShowDisp">検索画面を出すか否か</param>
    ''' <param name="PI_SiyoKbnCond">使用区分条件（省略可）</param>
    ''' <param name="PI_JigyouCd">事業所コード(省略可)</param>
    ''' <param name="PI_GaikokuCheckOn">外国得意先ONチェック</param>
    ''' <param name="PI_GaikokuLockOn">外国得意先ONロック</param>
    ''' <remarks>
    ''' PI_GaikokuCheckOnの条件は、仕入先か得意先かによって異なり、以下の通り。<br/>
    '''　・Bit0: 国内得意先（未設定、または0）・国内仕入先（0）をデータに含める。<br/> 
    '''　・Bit1: 外国得意先（1）・外国仕入先（1）をデータに含める。<br/> 
    ''' </remarks>
    ''' <returns>
    ''' 0=OK
    ''' 15=取得対象無し
    ''' 100=中止
    ''' -255=MsgBox表示済みエラー
    ''' </returns>
    Public Function FK02_Search_Toksk(ByVal PI_TokskCd As String, ByVal PI_ShowDisp As Boolean, _
                                      Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                      Optional ByVal PI_JigyouCd As String = "", _
                                      Optional ByVal PI_GaikokuCheckOn As Integer = 0, _
                                      Optional ByVal PI_GaikokuLockOn As Integer = 0) As Integer


        ' Stays -255 when an exception is caught or ExecuteAdapter returns something other than Ok
        ' or Inv; in both cases msg is set and the Finally block shows it, so -255 means the user
        ' has already seen the message.
        Dim intRtn As Integer = -255 '関数戻り値
        Dim dstRecSet As DataSet = Nothing
        Dim frmLocal As FRM_FK02_001 = Nothing
        Dim msg As String = ""

        ' Exit Try in the direct-read branch still runs the Finally block, so cleanup and the
        ' message box happen on every path out of this block.
        Try

            '得意先データをデータセットに詰める

            '得意先一覧表示モードにする

            genmFK02_Mode = FK02Mode.Toksk
            '前後の空白を除去する
            PI_TokskCd = Trim(PI_TokskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The shared start code is trimmed here and reset to "" in Finally, so a caller must
            ' set it again before each search that needs it.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            '現在の選択された得意先をイニシャライズしておく
            gusrFK02_Toksk.Initialize()

            'SQLを作成する
            Dim strSQL As String = ""

            ' Only the direct read gets "SELECT TK.*,"; in dialog mode the string begins with the
            ' billing-customer columns below.
            If Not PI_ShowDisp Then
                strSQL &= "SELECT TK.*, "
            End If

            ' The billing customer is the same table joined a second time, and its columns are
            ' renamed with a SEQSK_ prefix so they sit beside TK.* in one row; SetTokskRec reads
            ' these aliases in Toksk mode.
            strSQL &= " SQ.TOKSK_KM AS SEQSK_KM, "
            strSQL &= " SQ.TOKSK_NM1 AS SEQSK_NM1, "
            strSQL &= " SQ.TOKSK_NM2 AS SEQSK_NM2, "
            strSQL &= " SQ.TOKSK_RM AS SEQSK_RM, "
            strSQL &= " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "

            strSQL &= "FROM"
            strSQL &= " M32_TOKSK AS TK "
            ' INNER JOIN means a customer whose SEQSK_CD has no matching row for this company is
            ' not returned at all, so a direct read of it takes the empty-result path.
            strSQL &= " INNER JOIN M32_TOKSK AS SQ ON "
            strSQL &= " SQ.TOKSK_CD = TK.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' "
            ' LEFT JOIN keeps customers with no offset supplier; IsNull above turns the missing
            ' short name into "" so the CStr in SetTokskRec does not meet a DBNull.
            strSQL &= " LEFT JOIN M42_SIRSK AS SK ON "
            strSQL &= " SK.SIRSK_CD = SQ.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' "
            strSQL &= "WHERE"

            ' Quotes in the code are doubled so the value stays inside its SQL string literal;
            ' each condition ends with AND because the company condition always closes the WHERE
            ' clause.
            If Not PI_ShowDisp Then
                strSQL &= " TK.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND"
            End If

            '使用区分条件の処理
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                '使用区分が1=使用中の場合のみ取得する
                strSQL &= " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                '使用区分が0=未使用の場合のみ取得する
                strSQL &= " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                '使用区分が0(使用停止)以外を取得する
                strSQL &= " (TK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " OR TK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoTeisi & ") AND"
            End If

            ' Closes the WHERE clause with no trailing AND, which lets the optional foreign-flag
            ' condition below be appended as " AND (...)".
            strSQL &= " TK.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                '検索画面を出力する場合は、グローバル領域にSQLを設定
                'グローバルなフラグを倒す(Falseにすることが既定）
                gblnFK02_Select = False
                'SQL文を退避する
                gstrFK02_Sql = strSQL
                ' In dialog mode the office code and both foreign-flag settings are placed on the
                ' freshly initialized shared record before the dialog opens, instead of being
                ' added to the SQL.
                gusrFK02_Toksk.JIGYOU_CD = PI_JigyouCd           '事業所コードは別途設定
                gusrFK02_Toksk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn
                gusrFK02_Toksk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn
                frmLocal = New FRM_FK02_001
                frmLocal.ShowDialog()
                ' Disposing here and then setting the variable to Nothing means the Finally block
                ' disposes the form only when ShowDialog itself threw.
                frmLocal.Dispose()
                frmLocal = Nothing

                '選択がされたら、現在の選択レコードから、戻り値の設定を行う
                If gblnFK02_Select = True Then
                    '選択の場合
                    intRtn = 0
                Else
                    '選択されなかった場合中止と判断する
                    intRtn = 100
                End If

            Else
                '直読の場合はDBの該当コード1件を読み込んでRecに入れる
                '条件を満たすコードを取得
                If PI_GaikokuCheckOn <> 0 Then
                    '国内、外国フラグの条件つけ
                    Dim strGaikokuFl As String = ""
                    '外国得意先チェック
                    If (PI_GaikokuCheckOn And 2) > 0 Then
                        ' Bit 1 of PI_GaikokuCheckOn selects foreign rows and bit 0 domestic rows;
                        ' with 3 the text becomes "TK.GAIKOKU_FL = <Ari> OR TK.GAIKOKU_FL =
                        ' <Nashi>", with 2 only the first part, with 1 only the second.
                        strGaikokuFl = " TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari
                    End If

                    If (PI_GaikokuCheckOn And 1) > 0 Then
                        '国内得意先
                        If strGaikokuFl <> "" Then
                            ' The OR joins the two flag tests, and the whole list is wrapped in
                            ' parentheses when appended so it cannot combine with the earlier
                            ' ANDs.
                            strGaikokuFl &= " OR "
                        End If

                        strGaikokuFl &= " TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi
                    End If

                    '国内外フラグをSQLに反映
                    strSQL &= " AND (" & strGaikokuFl & ") "
                End If

                '検索実行
                dstRecSet = New DataSet
                ' The empty third argument is passed as given; the returned status decides between
                ' not-found, an error message, and reading the row.
                Dim intSQLRtn As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")
                If intSQLRtn = Com01Def.Com01Err.Inv Then
                    intRtn = 15 'SQLエラーの場合はレコード未定義として返す
                    Exit Try
                ElseIf intSQLRtn <> Com01Def.Com01Err.Ok Then
                    ' Setting msg and leaving the Try makes the Finally block show this text, and
                    ' intRtn keeps its initial -255.
                    msg = "得意先マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                ' If the query succeeded but returned no row, Rows(0) throws; the Catch then
                ' builds the message and the function returns -255 rather than 15.
                Dim dRow As DataRow = dstRecSet.Tables(0).Rows(0)   '一件めの行を取得する
                ' Toksk mode makes SetTokskRec fill the billing fields from the SEQSK_ aliases
                ' selected above.
                SetTokskRec(dRow, genmFK02_Mode, gusrFK02_Toksk)

                '終了処理
                dstRecSet.Dispose()
                ' Cleared after disposal so the Finally block does not dispose the same DataSet
                ' again; the Exit Try paths leave it set and Finally disposes it.
                dstRecSet = Nothing

                intRtn = 0
            End If

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' module's type and this function's name.
            Dim strSF As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & strSF.GetMethod.ReflectedType.ToString & vbCrLf & strSF.GetMethod.Name

        Finally

            '前後空白除去解除
            gusrFK02_TokskCdTop = ""

            '終了
            Try
                '画面破棄
                If frmLocal IsNot Nothing Then frmLocal.Dispose()
            Catch ex As Exception
            End Try

            ' Each disposal has its own empty Catch so a failure while cleaning up cannot stop the
            ' message box below from being shown.
            Try
                If dstRecSet IsNot Nothing Then dstRecSet.Dispose()
            Catch ex As Exception
            End Try

            ' msg is non-empty only after a caught exception or a non-Ok, non-Inv status, so
            ' not-found (15), cancel (100) and success show nothing.
            If msg <> "" Then
                'エラーメッセージが設定されていた場合、画面に表示
                MessageBox.Show(msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Returns 0 for success, 15 when ExecuteAdapter reported Inv, 100 when the dialog closed
        ' without a selection, and -255 after a shown error.
        Return intRtn

    End Function

    ''' <summary>
    ''' 請求先マスタ検索
    ''' </summary>
    ''' <param name="PI_SeqskCd">請求先マスタコード</param>
    ''' <param name="PI_ShowDisp">検索画面を出すか否か</param>
    ''' <param name="PI_SiyoKbnCond">使用区分条件（省略可）</param>
    ''' <param name="PI_JigyouCd">事業所コード(省略可)</param>
    ''' <param name="PI_GaikokuCheckOn">外国得意先ONチェック</param>
    ''' <param name="PI_GaikokuLockOn">外国得意先ONロック</param>
    ''' <remarks>
    ''' PI_GaikokuCheckOnの条件は、仕入先か得意先かによって異なり、以下の通り。<br/>
    '''　・Bit0: 国内得意先（未設定、または0）・国内仕入先（0）をデータに含める。<br/> 
    '''　・Bit1: 外国得意先（1）・外国仕入先（1）をデータに含める。<br/> 
    ''' </remarks>
    ''' <returns>
    ''' 0=OK
    ''' 15=取得対象無し
    ''' 100=中止
    ''' -255=MsgBox表示済みエラー
    ''' </returns>
    Public Function FK02_Search_Seqsk(ByVal PI_SeqskCd As String, ByVal PI_ShowDisp As Boolean, _
                                      Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                      Optional ByVal PI_JigyouCd As String = "", _
                                      Optional ByVal PI_GaikokuCheckOn As Integer = 0, _
                                      Optional ByVal PI_GaikokuLockOn As Integer = 0) As Integer


        ' Same return-code scheme as FK02_Search_Toksk: -255 survives only on the paths that also
        ' set msg.
        Dim intRtn As Integer = -255 '関数戻り値
        Dim dstRecSet As DataSet = Nothing
        Dim frmLocal As FRM_FK02_001 = Nothing
        Dim msg As String = ""

        Try

            '得意先データをデータセットに詰める

            '請求先一覧表示モードにする

            genmFK02_Mode = FK02Mode.Seqsk
            '前後の空白を除去する
            PI_SeqskCd = Trim(PI_SeqskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Billing-customer search shares the customer start code with FK02_Search_Toksk and
            ' clears it in Finally the same way.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            '現在の選択された請求先をイニシャライズしておく
            gusrFK02_Seqsk.Initialize()

            'SQLを作成する
            Dim strSQL As String = ""

            ' Billing customers are rows of the same customer table, so only TK.* is selected in
            ' direct mode and no second customer join is needed.
            If Not PI_ShowDisp Then
                strSQL &= "SELECT TK.*, "
            End If

            ' Unlike the customer search, no SEQSK_ aliases are selected here; SetTokskRec in
            ' Seqsk mode therefore reads TOKSK_CD and the TOKSK names instead.
            strSQL &= " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "

            strSQL &= "FROM"
            strSQL &= " M32_TOKSK AS TK "
            ' The offset supplier is joined from TK itself here, because the row being searched is
            ' the billing customer.
            strSQL &= " LEFT JOIN M42_SIRSK AS SK ON "
            strSQL &= " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' "
            strSQL &= "WHERE"

            ' Restricts the search to rows whose OYA_FL equals FKDef.genmOyaFl.Oya; other
            ' customers cannot be found by this function in either mode.
            strSQL &= " TK.OYA_FL = " & FKDef.genmOyaFl.Oya & " AND"

            If Not PI_ShowDisp Then
                ' The code is compared against TOKSK_CD because billing customers are identified
                ' by their own customer code.
                strSQL &= " TK.TOKSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND"
            End If

            '使用区分条件の処理
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                '使用区分が1=使用中の場合のみ取得する
                strSQL &= " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                '使用区分が0=未使用の場合のみ取得する
                strSQL &= " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                '使用区分が0(使用停止)以外を取得する
                strSQL &= " (TK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " OR TK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoTeisi & ") AND"
            End If

            strSQL &= " TK.KAISYA_CD = '" & gstrKaiCd & "' "

            ' Dialog mode stores the SQL and settings exactly as the customer search does but uses
            ' gusrFK02_Seqsk for the office code and flags.
            If PI_ShowDisp Then

                '検索画面を出力する場合は、グローバル領域にSQLを設定
                'グローバルなフラグを倒す(Falseにすることが既定）
                gblnFK02_Select = False
                'SQL文を退避する
                gstrFK02_Sql = strSQL
                gusrFK02_Seqsk.JIGYOU_CD = PI_JigyouCd           '事業所コードは別途設定
                gusrFK02_Seqsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn
                gusrFK02_Seqsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn
                frmLocal = New FRM_FK02_001
                frmLocal.ShowDialog()
                frmLocal.Dispose()
                frmLocal = Nothing

                '選択がされたら、現在の選択レコードから、戻り値の設定を行う
                If gblnFK02_Select = True Then
                    '選択の場合
                    intRtn = 0
                Else
                    '選択されなかった場合中止と判断する
                    intRtn = 100
                End If

            Else
                '直読の場合はDBの該当コード1件を読み込んでRecに入れる
                '条件を満たすコードを取得
                If PI_GaikokuCheckOn <> 0 Then
                    '国内、外国フラグの条件つけ
                    Dim strGaikokuFl As String = ""
                    '外国得意先チェック
                    If (PI_GaikokuCheckOn And 2) > 0 Then
                        ' Same bit rule as the customer search: bit 1 adds the foreign test, bit 0
                        ' the domestic test, joined by OR when both are set.
                        strGaikokuFl = " TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari
                    End If

                    If (PI_GaikokuCheckOn And 1) > 0 Then
                        '国内得意先
                        If strGaikokuFl <> "" Then
                            strGaikokuFl &= " OR "
                        End If

                        strGaikokuFl &= " TK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi
                    End If

                    '国内外フラグをSQLに反映
                    strSQL &= " AND (" & strGaikokuFl & ") "
                End If

                '検索実行
                dstRecSet = New DataSet
                ' A status of Inv gives 15 with no message; any other non-Ok status sets the
                ' customer-master read error shown by the Finally block.
                Dim intSQLRtn As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")
                If intSQLRtn = Com01Def.Com01Err.Inv Then
                    intRtn = 15 'SQLエラーの場合はレコード未定義として返す
                    Exit Try
                ElseIf intSQLRtn <> Com01Def.Com01Err.Ok Then
                    msg = "得意先マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                ' An empty result makes Rows(0) throw, which leads to the shown error and -255.
                Dim dRow As DataRow = dstRecSet.Tables(0).Rows(0)   '一件めの行を取得する
                ' genmFK02_Mode is Seqsk here, which makes SetTokskRec copy the row's own code and
                ' names into the SEQSK fields.
                SetTokskRec(dRow, genmFK02_Mode, gusrFK02_Seqsk)

                '終了処理
                dstRecSet.Dispose()
                dstRecSet = Nothing

                intRtn = 0
            End If

        Catch ex As Exception

            Dim strSF As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & strSF.GetMethod.ReflectedType.ToString & vbCrLf & strSF.GetMethod.Name

        Finally

            '前後空白除去解除
            gusrFK02_TokskCdTop = ""

            '終了
            Try
                '画面破棄
                If frmLocal IsNot Nothing Then frmLocal.Dispose()
            Catch ex As Exception
            End Try

            Try
                If dstRecSet IsNot Nothing Then dstRecSet.Dispose()
            Catch ex As Exception
            End Try

            ' The message box is shown from Finally so it appears both after a caught exception
            ' and after the Exit Try error path.
            If msg <> "" Then
                'エラーメッセージが設定されていた場合、画面に表示
                MessageBox.Show(msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0, 15, 100 or -255, with the selected record left in gusrFK02_Seqsk on 0.
        Return intRtn

    End Function


    ''' <summary>
    ''' 得意先マスタレコードをセットする
    ''' </summary>
    ''' <param name="PI_dtRow">データセットの行</param>
    ''' <param name="PI_Mode">モード</param>
    ''' <param name="PO_TokskRec">マスタレコード</param>
    Public Sub SetTokskRec(ByRef PI_dtRow As DataRow, ByVal PI_Mode As FK02Mode, ByRef PO_TokskRec As gtypToksk_Rec)

        ' The record is reset first so any field this routine does not set keeps its initialized
        ' value instead of data from an earlier row.
        PO_TokskRec.Initialize()
        ' Each text column is converted with CStr and trimmed; a DBNull in any of these columns
        ' would make CStr throw, which the calling search turns into an error message.
        PO_TokskRec.TOKSK_CD = CStr(PI_dtRow("TOKSK_CD")).Trim()          '得意先コード
        PO_TokskRec.TOKSK_NM1 = CStr(PI_dtRow("TOKSK_NM1")).Trim()      '得意先名１
        PO_TokskRec.TOKSK_NM2 = CStr(PI_dtRow("TOKSK_NM2")).Trim()      '得意先名２
        PO_TokskRec.TOKSK_RM = CStr(PI_dtRow("TOKSK_RM")).Trim()        '得意先略称
        PO_TokskRec.JIGYOU_CD = CStr(PI_dtRow("JIGYOU_CD")).Trim()      '事業所コード
        PO_TokskRec.EIG_TNT_CD = CStr(PI_dtRow("EIG_TNT_CD")).Trim()    '営業担当者コード
        PO_TokskRec.TOKSK_SYUBETU = CStr(PI_dtRow("TOKSK_SYUBETU")).Trim()    '得意先種別
        ' In Toksk mode the row came from a query that selected the SEQSK_ aliases of the joined
        ' billing customer; other modes read the row's own columns because those aliases are
        ' absent.
        If PI_Mode = FK02Mode.Toksk Then
            PO_TokskRec.SEQSK_CD = CStr(PI_dtRow("SEQSK_CD")).Trim()      '請求先
            PO_TokskRec.SEQSK_NM1 = CStr(PI_dtRow("SEQSK_NM1")).Trim()      '請求先名１
            PO_TokskRec.SEQSK_NM2 = CStr(PI_dtRow("SEQSK_NM2")).Trim()      '請求先名2
            PO_TokskRec.SEQSK_RM = CStr(PI_dtRow("SEQSK_RM")).Trim()        '請求先略称
        Else
            ' Used by the billing-customer search, where the row is the billing customer itself;
            ' for example, a row with TOKSK_CD 100 gets SEQSK_CD 100.
            PO_TokskRec.SEQSK_CD = CStr(PI_dtRow("TOKSK_CD")).Trim()      '請求先
            PO_TokskRec.SEQSK_NM1 = CStr(PI_dtRow("TOKSK_NM1")).Trim()      '請求先名１
            PO_TokskRec.SEQSK_NM2 = CStr(PI_dtRow("TOKSK_NM2")).Trim()      '請求先名2
            PO_TokskRec.SEQSK_RM = CStr(PI_dtRow("TOKSK_RM")).Trim()        '請求先略称
        End If

        ' SIME_TYPE is cast directly to the enum, so the stored number must match one of
        ' FKDef.genmSimeType's values for later comparisons to work.
        PO_TokskRec.SIME_TYPE = CType(PI_dtRow("SIME_TYPE"), FKDef.genmSimeType)  '締日タイプ
        PO_TokskRec.KAISYU_CD_TUDO = CStr(PI_dtRow("KAISYU_CD_TUDO")).Trim()
        ' The three closing-day values are read as integers with CInt and the three collection
        ' codes as trimmed text.
        PO_TokskRec.SIME_YMD1 = CInt(PI_dtRow("SIME_YMD1"))             '回収条件締日1
        PO_TokskRec.KAISYU_CD1 = CStr(PI_dtRow("KAISYU_CD1")).Trim()    '回収条件コード1
        PO_TokskRec.SIME_YMD2 = CInt(PI_dtRow("SIME_YMD2"))             '回収条件締日2
        PO_TokskRec.KAISYU_CD2 = CStr(PI_dtRow("KAISYU_CD2")).Trim()    '回収条件コード2
        PO_TokskRec.SIME_YMD3 = CInt(PI_dtRow("SIME_YMD3"))             '回収条件締日3
        PO_TokskRec.KAISYU_CD3 = CStr(PI_dtRow("KAISYU_CD3")).Trim()    '回収条件コード3
        PO_TokskRec.CHUKET_MD = CStr(PI_dtRow("CHUKET_MD")).Trim()
        PO_TokskRec.CHUKET_KAISYU_CD = CStr(PI_dtRow("CHUKET_KAISYU_CD")).Trim()
        PO_TokskRec.HONKET_MD = CStr(PI_dtRow("HONKET_MD")).Trim()
        PO_TokskRec.HONKET_KAISYU_CD = CStr(PI_dtRow("HONKET_KAISYU_CD")).Trim()
        PO_TokskRec.YAYOI_HJO = CStr(PI_dtRow("YAYOI_HJO")).Trim()      '弥生補助科目
        PO_TokskRec.BUGYO_TORISK = CStr(PI_dtRow("BUGYO_TORISK")).Trim()
        PO_TokskRec.BUGYO_HJO = CStr(PI_dtRow("BUGYO_HJO")).Trim()
        PO_TokskRec.DAIJIN_HJO = CStr(PI_dtRow("DAIJIN_HJO")).Trim()
        PO_TokskRec.YSN_T_DAY = CStr(PI_dtRow("YSN_T_DAY")).Trim()      '優先（手仕舞）指定日
        ' Amounts are read with CDec, keeping the database value as a Decimal.
        PO_TokskRec.YSN_T_GAK = CDec(PI_dtRow("YSN_T_GAK"))            '優先（手仕舞）指定金額
        PO_TokskRec.YSN_R_DAY = CStr(PI_dtRow("YSN_R_DAY")).Trim()      '優先（振替）指定日
        PO_TokskRec.YSN_R_GAK = CDec(PI_dtRow("YSN_R_GAK"))            '優先（振替）指定金額

        PO_TokskRec.SOUSAI_SIRSK_CD = CStr(PI_dtRow("SOUSAI_SIRSK_CD")).Trim()          '相殺対象仕入先コード
        ' Comes from the IsNull alias in both customer queries, so it is "" when the offset
        ' supplier is missing.
        PO_TokskRec.SOUSAI_SIRSK_RM = CStr(PI_dtRow("SOUSAI_SIRSK_RM")).Trim()          '相殺対象仕入先略名

    End Sub


    ''' <summary>
    ''' 仕入先マスタ検索
    ''' </summary>
    ''' <param name="PI_SirskCd">仕入先マスタコード</param>
    ''' <param name="PI_ShowDisp">検索画面を出すか否か</param>
    ''' <param name="PI_SiyoKbnCond">使用区分条件（省略可）</param>
    ''' <param name="PI_JigyouCd">事業所コード(省略可)</param>
    ''' <param name="PI_GaikokuCheckOn">外国仕入先ONチェック</param>
    ''' <param name="PI_GaikokuLockOn">外国仕入先ONロック</param>
    ''' <remarks>
    ''' PI_GaikokuCheckOnの条件は、仕入先か得意先かによって異なり、以下の通り。<br/>
    '''　・Bit0: 国内得意先（未設定、または0）・国内仕入先（0）をデータに含める。<br/> 
    '''　・Bit1: 外国得意先（1）・外国仕入先（1）をデータに含める。<br/> 
    ''' </remarks>
    ''' <returns>
    ''' 0=OK
    ''' 15=取得対象無し
    ''' 100=中止
    ''' -255=MsgBox表示済みエラー
    ''' </returns>
    Public Function FK02_Search_Sirsk(ByVal PI_SirskCd As String, ByVal PI_ShowDisp As Boolean, _
                                      Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                      Optional ByVal PI_JigyouCd As String = "", _
                                      Optional ByVal PI_GaikokuCheckOn As Integer = 0, _
                                      Optional ByVal PI_GaikokuLockOn As Integer = 0) As Integer

        ' Same return-code scheme as the customer searches: -255 only when msg is also set.
        Dim intRtn As Integer = -255 '関数戻り値
        Dim dstRecSet As DataSet = Nothing
        Dim frmLocal As FRM_FK02_001 = Nothing
        Dim msg As String = ""

        Try

            '仕入先データをデータセットに詰める

            '仕入先一覧表示モードにする
            genmFK02_Mode = FK02Mode.Sirsk

            '前後の空白を除去する
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Trimmed here and reset to "" in Finally, so a supplier start code set by a caller
            ' applies to one call.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            '現在の選択された仕入先をイニシャライズしておく
            gusrFK02_Sirsk.Initialize()

            'SQLを作成する
            Dim strSQL As String = ""

            If Not PI_ShowDisp Then
                ' Only the direct read selects SK.*; the dialog receives the text starting at the
                ' ordering-supplier columns.
                strSQL &= "SELECT SK.*, "
            End If

            ' The ordering supplier is the supplier table joined again through SK.SIHSK_CD, with
            ' its columns renamed SIHSK_ so they do not clash with SK.*.
            strSQL &= " HR.SIRSK_KM AS SIHSK_KM, "
            strSQL &= " HR.SIRSK_NM1 AS SIHSK_NM1, "
            strSQL &= " HR.SIRSK_NM2 AS SIHSK_NM2, "
            strSQL &= " HR.SIRSK_RM AS SIHSK_RM, "
            strSQL &= " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "

            strSQL &= "FROM"
            strSQL &= " M42_SIRSK AS SK "
            ' INNER JOIN drops suppliers whose SIHSK_CD has no row for this company, so such a
            ' code is not found by a direct read.
            strSQL &= " INNER JOIN M42_SIRSK AS HR ON "
            strSQL &= " HR.SIRSK_CD = SK.SIHSK_CD AND HR.KAISYA_CD = '" & gstrKaiCd & "' "
            ' LEFT JOIN keeps suppliers without an offset customer; the IsNull above returns ""
            ' for the missing short name.
            strSQL &= " LEFT JOIN M32_TOKSK AS TK ON "
            strSQL &= " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' "

            strSQL &= "WHERE"


            ' Direct mode adds the exact code with quotes doubled and ends with AND, because the
            ' company condition always closes the WHERE clause.
            If Not PI_ShowDisp Then
                '単独検索された場合（フォーカスアウト）
                strSQL &= " SK.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND"
            End If

            '使用区分条件の処理
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                '使用区分が1=使用中の場合のみ取得する
                strSQL &= " SK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                '使用区分が0=未使用の場合のみ取得する
                strSQL &= " SK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                '使用区分が0(使用停止)以外を取得する
                strSQL &= " (SK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " OR SK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoTeisi & ") AND"
            End If

            ' Ending here without AND lets the foreign-flag condition be appended as " AND (...)"
            ' in direct mode.
            strSQL &= " SK.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                '検索画面を出力する場合は、グローバル領域にSQLを設定
                'グローバルなフラグを倒す(Falseにすることが既定）
                gblnFK02_Select = False
                'SQL文を退避する
                gstrFK02_Sql = strSQL
                gusrFK02_Sirsk.JIGYOU_CD = PI_JigyouCd           '事業所コードは別途設定
                gusrFK02_Sirsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn
                gusrFK02_Sirsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn
                ' The office code and flag settings are on gusrFK02_Sirsk before the dialog opens;
                ' the return value then depends only on gblnFK02_Select.
                frmLocal = New FRM_FK02_001
                frmLocal.ShowDialog()
                frmLocal.Dispose()
                frmLocal = Nothing

                '選択がされたら、現在の選択レコードから、戻り値の設定を行う
                If gblnFK02_Select = True Then
                    '選択の場合
                    intRtn = 0
                Else
                    '選択されなかった場合中止と判断する
                    intRtn = 100
                End If

            Else
                '直読の場合はDBの該当コード1件を読み込んでRecに入れる
                '条件を満たすコードを取得
                If PI_GaikokuCheckOn <> 0 Then
                    '国内、外国フラグの条件つけ
                    Dim strGaikokuFl As String = ""
                    '外国仕入先チェック
                    If (PI_GaikokuCheckOn And 2) > 0 Then
                        ' For suppliers the same bits apply to SK.GAIKOKU_FL: 2 adds the foreign
                        ' test, 1 the domestic test, 3 both joined by OR.
                        strGaikokuFl = " SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari
                    End If

                    ' Bit 0 is checked after bit 1 so the OR is inserted only when the foreign
                    ' test is already present.
                    If (PI_GaikokuCheckOn And 1) > 0 Then
                        '国内仕入先
                        If strGaikokuFl <> "" Then
                            strGaikokuFl &= " OR "
                        End If

                        strGaikokuFl &= " SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi
                    End If

                    '国内外フラグをSQLに反映
                    strSQL &= " AND (" & strGaikokuFl & ") "
                End If


                '検索実行
                dstRecSet = New DataSet
                ' Inv returns 15 with no message; any other non-Ok status leads to the
                ' supplier-master error text below.
                Dim intSQLRtn As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSQL, dstRecSet, "")
                If intSQLRtn = Com01Def.Com01Err.Inv Then
                    intRtn = 15 'SQLエラーの場合はレコード未定義として返す
                    Exit Try
                ElseIf intSQLRtn <> Com01Def.Com01Err.Ok Then
                    ' Leaving through Exit Try lets Finally show this text, and the function
                    ' returns -255.
                    msg = "仕入先マスタの読み込みに失敗しました。"
                    Exit Try
                End If

                ' No matching row makes this index throw, which the Catch reports and turns into
                ' -255.
                Dim dRow As DataRow = dstRecSet.Tables(0).Rows(0)   '一件めの行を取得する
                ' SetSirskRec receives the row, the Sirsk mode and the shared supplier record,
                ' which callers read after a 0 return.
                SetSirskRec(dRow, genmFK02_Mode, gusrFK02_Sirsk)

                '終了処理
                dstRecSet.Dispose()
                dstRecSet = Nothing

                intRtn = 0
            End If

        Catch ex As Exception

            Dim strSF As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & strSF.GetMethod.ReflectedType.ToString & vbCrLf & strSF.GetMethod.Name

        Finally

            '前後空白除去解除
            gusrFK02_SirskCdTop = ""
            '終了
            Try
                '画面破棄
                If frmLocal IsNot Nothing Then frmLocal.Dispose()
            Catch ex As Exception
            End Try

            ' Disposal failures are swallowed so the error message below is still shown.
            Try
                If dstRecSet IsNot Nothing Then dstRecSet.Dispose()
            Catch ex As Exception
            End Try

            If msg <> "" Then
                'エラーメッセージが設定されていた場合、画面に表示
                MessageBox.Show(msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0 when a supplier was read or chosen, 15 on an Inv status, 100 when the dialog was
        ' closed without a choice, -255 after a shown error.
        Return intRtn

    End Function

End Module
