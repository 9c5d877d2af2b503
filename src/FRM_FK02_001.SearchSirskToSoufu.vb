Partial Public Class FRM_FK02_001
    Inherits Form

    '------------------------------------------------------------------------------
    '   共通定数定義
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    '   コントロール変数定義
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    '   検索実行
    '------------------------------------------------------------------------------
    Private Sub SearchSirsk(ByRef PI_Bassui() As String)

        ' Builds one query against the SK rows and fills m_ds with the result. The text is SELECT,
        ' then FK02.gstrFK02_Sql, then the WHERE fragments gathered in WK_Where1, then ORDER BY.
        ' FK02.gstrFK02_Sql must therefore carry on the column list after "SK.*, " and end at a
        ' point where an " AND (...)" condition can follow. Errors are turned into a message that
        ' the Finally block shows. Nothing is returned and nothing is thrown to the caller.
        Dim WK_Aimai As String

        ' Every fragment added here starts with " AND", so an empty value adds no filter and the
        ' order in which fragments are added does not change the result.
        Dim WK_Where1 As String = ""
        Dim WK_Where2 As String = ""
        Dim WK_Sql As String = ""
        Dim WK_Err As Com01Def.Com01Err    'ADOエラー

        Dim WK_ErrMsg As String = ""

        Try

            '「件数」指定
            If FK02.gstrFK02_Top = 0 Then
                WK_Sql += "SELECT SK.*, "
            Else
                WK_Sql += "SELECT TOP " & FK02.gstrFK02_Top & " SK.*, "
            End If

            '事業所指定
            '   空白を選択した場合、事業所0をのぞく
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    WK_Where1 = WK_Where1 & " AND (SK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR SK.JIGYOU_CD = '')"
                End If
            End If

            '選択状態による検索実行
            Select Case m_Aimai
                Case enmAimai.Cd

                    '仕入先CD指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' Each term becomes m_TopWiidCard, then the term as returned by
                            ' Com06.Com06_ForSql, then "%". So it matches values whose text from
                            ' that prefix onward begins with the term.
                            WK_Where1 = WK_Where1 & " AND (SK.SIRSK_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km

                    '仕入先KM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' LOWER on both sides plus the case-insensitive Japanese_CI_AS_KS
                            ' collation make letter case irrelevant. Kana-type sensitivity (KS)
                            ' still tells hiragana and katakana apart.
                            WK_Where1 = WK_Where1 & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm

                    '仕入先NM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' A term matches if it fits either name column. The two LIKEs are
                            ' OR-ed inside one parenthesised group, so the group as a whole is
                            ' still AND-ed with the other terms.
                            WK_Where1 = WK_Where1 & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(SK.SIRSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

                ' Any other mode adds no condition from PI_Bassui.
                Case Else

            End Select

            '50音検索用引数いれ替え
            If m_kensakuKana.Length > 0 Then
                Dim WK_Kana As String = ""
                For ii As Integer = 0 To m_kensakuKana.Length - 1
                    ' The first initial starts the list without "OR", so the text never begins
                    ' with a dangling operator.
                    If ii = 0 Then
                        WK_Kana = " (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        WK_Kana = WK_Kana & " OR (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                WK_Where1 = WK_Where1 & " AND (" & WK_Kana & ") "
            End If

            ' With both boxes checked, no foreign-flag filter is added. With only one checked,
            ' GAIKOKU_FL is compared with that enum value.
            If chkGaikoku_No.Checked And chkGaikoku_Yes.Checked Then
            ElseIf chkGaikoku_No.Checked = True Then
                WK_Where1 = WK_Where1 & " AND (SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                WK_Where1 = WK_Where1 & " AND (SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari & ") "
            Else
                ' With neither box checked, GAIKOKU_FL is compared with -1.
                WK_Where1 = WK_Where1 & " AND (SK.GAIKOKU_FL = -1) "
            End If


            ' The TOP and select part, the shared SQL body and the filters are joined here. ORDER
            ' BY is added next with no leading space, so the text before it must end in a space or
            ' a closing parenthesis.
            WK_Where2 = WK_Sql & FK02.gstrFK02_Sql & WK_Where1

            '並び替え
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY SK.SIRSK_KM DESC"
                Else
                    WK_Where2 += "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY SK.SIRSK_CD DESC"
                Else
                    WK_Where2 += "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' Ok and Inv both count as success. Any other code sets the message, and Exit Sub
            ' still runs the Finally block, so the message is shown.
            WK_Err = FK01.gcnnMain.ExecuteAdapter(WK_Where2, m_ds, "")
            If (WK_Err <> Com01Def.Com01Err.Ok) And (WK_Err <> Com01Def.Com01Err.Inv) Then
                WK_ErrMsg = "仕入先マスタの読み込みに失敗しました。"
                Exit Sub
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds the exception text,
            ' the form's type and this method's name.
            With New StackTrace(0, False)
                WK_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetFrame(0).GetMethod.Name
            End With
        Finally
            'ＤＢエラー？
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same query text as SearchSirsk from the same controls and fields, over SK and the
    ''' SIRSK columns, and fills m_ds the same way. The only difference is the failure message,
    ''' which marks this path.
    ''' </summary>
    Private Sub SearchSihsk(ByRef PI_Bassui() As String)

        Dim WK_Aimai As String

        Dim WK_Where1 As String = ""
        Dim WK_Where2 As String = ""
        Dim WK_Sql As String = ""
        Dim WK_Err As Com01Def.Com01Err    'ADOエラー

        Dim WK_ErrMsg As String = ""

        Try

            '「件数」指定
            If FK02.gstrFK02_Top = 0 Then
                WK_Sql += "SELECT SK.*, "
            Else
                WK_Sql += "SELECT TOP " & FK02.gstrFK02_Top & " SK.*, "
            End If

            '事業所指定
            '   空白を選択した場合、事業所0をのぞく
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    WK_Where1 = WK_Where1 & " AND (SK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR SK.JIGYOU_CD = '')"
                End If
            End If

            '選択状態による検索実行
            Select Case m_Aimai
                Case enmAimai.Cd

                    '仕入先CD指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            WK_Where1 = WK_Where1 & " AND (SK.SIRSK_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km

                    '仕入先KM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            WK_Where1 = WK_Where1 & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm

                    '仕入先NM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            WK_Where1 = WK_Where1 & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(SK.SIRSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

                Case Else

            End Select

            '50音検索用引数いれ替え
            If m_kensakuKana.Length > 0 Then
                Dim WK_Kana As String = ""
                For ii As Integer = 0 To m_kensakuKana.Length - 1
                    If ii = 0 Then
                        WK_Kana = " (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        WK_Kana = WK_Kana & " OR (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                WK_Where1 = WK_Where1 & " AND (" & WK_Kana & ") "
            End If

            If chkGaikoku_No.Checked And chkGaikoku_Yes.Checked Then
            ElseIf chkGaikoku_No.Checked = True Then
                WK_Where1 = WK_Where1 & " AND (SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                WK_Where1 = WK_Where1 & " AND (SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari & ") "
            Else
                WK_Where1 = WK_Where1 & " AND (SK.GAIKOKU_FL = -1) "
            End If


            ' The pieces are joined the same way as in SearchSirsk, so the same rules apply to
            ' FK02.gstrFK02_Sql and to the text before ORDER BY.
            WK_Where2 = WK_Sql & FK02.gstrFK02_Sql & WK_Where1

            '並び替え
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY SK.SIRSK_KM DESC"
                Else
                    WK_Where2 += "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY SK.SIRSK_CD DESC"
                Else
                    WK_Where2 += "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' The result goes into m_ds with the same Ok/Inv success rule. Any other code reports
            ' "（支払先取得）".
            WK_Err = FK01.gcnnMain.ExecuteAdapter(WK_Where2, m_ds, "")
            If (WK_Err <> Com01Def.Com01Err.Ok) And (WK_Err <> Com01Def.Com01Err.Inv) Then
                WK_ErrMsg = "仕入先マスタの読み込みに失敗しました。（支払先取得）"
                Exit Sub
            End If

        Catch ex As Exception
            With New StackTrace(0, False)
                WK_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetFrame(0).GetMethod.Name
            End With
        Finally
            'ＤＢエラー？
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query over NN rows and fills m_ds. Unlike the SK searches, it has no fixed "SK.*"
    ''' column and no foreign-flag filter. It also adds an exact-match filter taken from the code
    ''' textbox before the office filter.
    ''' </summary>
    Private Sub SearchNounyu(ByRef PI_Bassui() As String)

        Dim WK_Aimai As String

        Dim WK_Where1 As String = ""
        Dim WK_Where2 As String = ""
        Dim WK_Sql As String = ""
        Dim WK_Err As Com01Def.Com01Err    'ADOエラー

        Dim WK_ErrMsg As String = ""

        Try

            '「件数」指定
            If FK02.gstrFK02_Top = 0 Then
                ' Only "SELECT " or "SELECT TOP n " is written, so FK02.gstrFK02_Sql must supply
                ' the whole column list.
                WK_Sql += "SELECT "
            Else
                WK_Sql += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '取引先指定
            If txtBassui1_Cd.Text <> "" Then
                WK_Where1 = WK_Where1 & " AND (NN.TOKSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
            End If

            '事業所指定
            '   空白を選択した場合、事業所0をのぞく
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    WK_Where1 = WK_Where1 & " AND (NN.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR NN.JIGYOU_CD = '')"
                End If
            End If

            '選択状態による検索実行
            Select Case m_Aimai
                Case enmAimai.Cd

                    '納入先CD指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' The same prefix-and-wildcard pattern as the supplier search, applied
                            ' to NOUNYU_CD.
                            WK_Where1 = WK_Where1 & " AND (NN.NOUNYU_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km

                    '納入先KM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            WK_Where1 = WK_Where1 & " AND (LOWER(NN.NOUNYU_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm

                    '納入先NM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' Either NOUNYU_NM1 or NOUNYU_NM2 may match each term, in the same
                            ' case-insensitive way.
                            WK_Where1 = WK_Where1 & " AND ((LOWER(NN.NOUNYU_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(NN.NOUNYU_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

                Case Else

            End Select

            '50音検索用引数いれ替え
            If m_kensakuKana.Length > 0 Then
                Dim WK_Kana As String = ""
                For ii As Integer = 0 To m_kensakuKana.Length - 1
                    If ii = 0 Then
                        WK_Kana = " (NN.NOUNYU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        WK_Kana = WK_Kana & " OR (NN.NOUNYU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                WK_Where1 = WK_Where1 & " AND (" & WK_Kana & ") "
            End If

            ' No foreign-flag clause is added here, so WK_Where1 holds only the customer, office,
            ' term and kana filters.
            WK_Where2 = WK_Sql & FK02.gstrFK02_Sql & WK_Where1

            '並び替え
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY NN.NOUNYU_KM DESC"
                Else
                    WK_Where2 += "ORDER BY NN.NOUNYU_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY NN.NOUNYU_CD DESC"
                Else
                    WK_Where2 += "ORDER BY NN.NOUNYU_CD ASC"
                End If
            End If

            ' Reading into m_ds uses the same Ok/Inv success rule, with the delivery-destination
            ' failure message.
            WK_Err = FK01.gcnnMain.ExecuteAdapter(WK_Where2, m_ds, "")
            If (WK_Err <> Com01Def.Com01Err.Ok) And (WK_Err <> Com01Def.Com01Err.Inv) Then
                WK_ErrMsg = "納入先マスタの読み込みに失敗しました。"
                Exit Sub
            End If

        Catch ex As Exception
            With New StackTrace(0, False)
                WK_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetFrame(0).GetMethod.Name
            End With
        Finally
            'ＤＢエラー？
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query over CS rows and fills m_ds. Its layout matches SearchNounyu, but the code
    ''' textbox filters on CS.SIRSK_CD, and the terms, kana and sort use the CHOKUSO columns.
    ''' </summary>
    Private Sub SearchChokuso(ByRef PI_Bassui() As String)

        Dim WK_Aimai As String

        Dim WK_Where1 As String = ""
        Dim WK_Where2 As String = ""
        Dim WK_Sql As String = ""
        Dim WK_Err As Com01Def.Com01Err    'ADOエラー

        Dim WK_ErrMsg As String = ""

        Try

            '「件数」指定
            If FK02.gstrFK02_Top = 0 Then
                WK_Sql += "SELECT "
            Else
                WK_Sql += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '仕入先指定
            If txtBassui1_Cd.Text <> "" Then
                WK_Where1 = WK_Where1 & " AND (CS.SIRSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
            End If

            '事業所指定
            '   空白を選択した場合、事業所0をのぞく
            If cboJigyou.SelectedItem IsNot Nothing Then
                ' A blank JIGYOU_CD row is kept alongside rows for the selected office.
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    WK_Where1 = WK_Where1 & " AND (CS.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR CS.JIGYOU_CD = '')"
                End If
            End If

            '選択状態による検索実行
            Select Case m_Aimai
                Case enmAimai.Cd

                    '直送先CD指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' Terms are matched as prefixes of CHOKUSO_CD, after m_TopWiidCard.
                            WK_Where1 = WK_Where1 & " AND (CS.CHOKUSO_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km

                    '直送先KM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            WK_Where1 = WK_Where1 & " AND (LOWER(CS.CHOKUSO_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm

                    '直送先NM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' A term is satisfied by either CHOKUSO_NM1 or CHOKUSO_NM2.
                            WK_Where1 = WK_Where1 & " AND ((LOWER(CS.CHOKUSO_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(CS.CHOKUSO_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

                Case Else

            End Select

            '50音検索用引数いれ替え
            If m_kensakuKana.Length > 0 Then
                Dim WK_Kana As String = ""
                For ii As Integer = 0 To m_kensakuKana.Length - 1
                    If ii = 0 Then
                        WK_Kana = " (CS.CHOKUSO_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        WK_Kana = WK_Kana & " OR (CS.CHOKUSO_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                WK_Where1 = WK_Where1 & " AND (" & WK_Kana & ") "
            End If

            ' As in SearchNounyu, there is no foreign-flag filter before ORDER BY.
            WK_Where2 = WK_Sql & FK02.gstrFK02_Sql & WK_Where1

            '並び替え
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY CS.CHOKUSO_KM DESC"
                Else
                    WK_Where2 += "ORDER BY CS.CHOKUSO_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY CS.CHOKUSO_CD DESC"
                Else
                    WK_Where2 += "ORDER BY CS.CHOKUSO_CD ASC"
                End If
            End If

            ' The same Ok/Inv success rule applies, with the direct-delivery failure message.
            WK_Err = FK01.gcnnMain.ExecuteAdapter(WK_Where2, m_ds, "")
            If (WK_Err <> Com01Def.Com01Err.Ok) And (WK_Err <> Com01Def.Com01Err.Inv) Then
                WK_ErrMsg = "直送先マスタの読み込みに失敗しました。"
                Exit Sub
            End If

        Catch ex As Exception
            With New StackTrace(0, False)
                WK_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetFrame(0).GetMethod.Name
            End With
        Finally
            'ＤＢエラー？
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query over US rows and fills m_ds. It has no textbox or office filter, and it
    ''' always sorts by UNSOU_CD, whatever sort key is selected.
    ''' </summary>
    Private Sub SearchUnsou(ByRef PI_Bassui() As String)

        Dim WK_Aimai As String

        Dim WK_Where1 As String = ""
        Dim WK_Where2 As String = ""
        Dim WK_Sql As String = ""
        Dim WK_Err As Com01Def.Com01Err    'ADOエラー

        Dim WK_ErrMsg As String = ""

        Try

            '「件数」指定
            If FK02.gstrFK02_Top = 0 Then
                ' As in the other non-SK searches, FK02.gstrFK02_Sql must provide the full column
                ' list.
                WK_Sql += "SELECT "
            Else
                WK_Sql += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '選択状態による検索実行
            Select Case m_Aimai
                Case enmAimai.Cd

                    '運送会社CD指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            WK_Where1 = WK_Where1 & " AND (US.UNSOU_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km

                    '運送会社KM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' There is no LOWER here. Case-insensitivity comes only from the
                            ' Japanese_CI_AS_KS collation on the LIKE.
                            WK_Where1 = WK_Where1 & " AND (US.UNSOU_KM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm

                    '運送会社NM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' Only the single UNSOU_NM column is searched for names.
                            WK_Where1 = WK_Where1 & " AND (US.UNSOU_NM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case Else

            End Select

            '50音検索用引数いれ替え
            If m_kensakuKana.Length > 0 Then
                Dim WK_Kana As String = ""
                For ii As Integer = 0 To m_kensakuKana.Length - 1
                    If ii = 0 Then
                        WK_Kana = " (US.UNSOU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        WK_Kana = WK_Kana & " OR (US.UNSOU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                WK_Where1 = WK_Where1 & " AND (" & WK_Kana & ") "
            End If

            ' With no textbox or office filter, WK_Where1 holds only the term and kana conditions,
            ' or nothing at all.
            WK_Where2 = WK_Sql & FK02.gstrFK02_Sql & WK_Where1

            '並び替え
            If cboSortType.SelectedIndex = 1 Then
                WK_Where2 += "ORDER BY US.UNSOU_CD DESC"
            Else
                WK_Where2 += "ORDER BY US.UNSOU_CD ASC"
            End If

            ' The same Ok/Inv success rule applies, with the carrier failure message.
            WK_Err = FK01.gcnnMain.ExecuteAdapter(WK_Where2, m_ds, "")
            If (WK_Err <> Com01Def.Com01Err.Ok) And (WK_Err <> Com01Def.Com01Err.Inv) Then
                WK_ErrMsg = "運送会社マスタの読み込みに失敗しました。"
                Exit Sub
            End If

        Catch ex As Exception
            With New StackTrace(0, False)
                WK_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetFrame(0).GetMethod.Name
            End With
        Finally
            'ＤＢエラー？
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds the query over SF rows and fills m_ds. It has no textbox or office filter, but it
    ''' honours both sort combos, and names are matched against two columns.
    ''' </summary>
    Private Sub SearchSoufu(ByRef PI_Bassui() As String)

        Dim WK_Aimai As String

        Dim WK_Where1 As String = ""
        Dim WK_Where2 As String = ""
        Dim WK_Sql As String = ""
        Dim WK_Err As Com01Def.Com01Err    'ADOエラー

        Dim WK_ErrMsg As String = ""

        Try

            '「件数」指定
            If FK02.gstrFK02_Top = 0 Then
                ' The column list again comes entirely from FK02.gstrFK02_Sql.
                WK_Sql += "SELECT "
            Else
                WK_Sql += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '選択状態による検索実行
            Select Case m_Aimai
                Case enmAimai.Cd

                    '送付元CD指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' Terms are matched as prefixes of SOUFU_CD after m_TopWiidCard.
                            WK_Where1 = WK_Where1 & " AND (SF.SOUFU_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km

                    '送付元KM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' As in SearchUnsou, the match relies on the collation alone for
                            ' case-insensitivity.
                            WK_Where1 = WK_Where1 & " AND (SF.SOUFU_KM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm

                    '送付元NM指定
                    For Each WK_Aimai In PI_Bassui
                        If WK_Aimai <> "" Then
                            ' A term matches if it fits either SOUFU_NM1 or SOUFU_NM2. Both LIKEs
                            ' use the same wildcard pattern.
                            WK_Where1 = WK_Where1 & " AND ((SF.SOUFU_NM1 LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%' COLLATE Japanese_CI_AS_KS ) OR (SF.SOUFU_NM2 LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(WK_Aimai, False) & "%' COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

                Case Else

            End Select

            '50音検索用引数いれ替え
            If m_kensakuKana.Length > 0 Then
                Dim WK_Kana As String = ""
                For ii As Integer = 0 To m_kensakuKana.Length - 1
                    If ii = 0 Then
                        WK_Kana = " (SF.SOUFU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        WK_Kana = WK_Kana & " OR (SF.SOUFU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                WK_Where1 = WK_Where1 & " AND (" & WK_Kana & ") "
            End If

            WK_Where2 = WK_Sql & FK02.gstrFK02_Sql & WK_Where1

            '並び替え
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY SF.SOUFU_KM DESC"
                Else
                    WK_Where2 += "ORDER BY SF.SOUFU_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WK_Where2 += "ORDER BY SF.SOUFU_CD DESC"
                Else
                    WK_Where2 += "ORDER BY SF.SOUFU_CD ASC"
                End If
            End If

            ' The same Ok/Inv success rule applies, with the sender failure message.
            WK_Err = FK01.gcnnMain.ExecuteAdapter(WK_Where2, m_ds, "")
            If (WK_Err <> Com01Def.Com01Err.Ok) And (WK_Err <> Com01Def.Com01Err.Inv) Then
                WK_ErrMsg = "送付元マスタの読み込みに失敗しました。"
                Exit Sub
            End If

        Catch ex As Exception
            With New StackTrace(0, False)
                WK_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetFrame(0).GetMethod.Name
            End With
        Finally
            'ＤＢエラー？
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
