' Runs the searches behind a master-lookup form and fills Me.m_ds with the rows found. The
' background worker splits the search box into terms and sets the leading wildcard. It then
' restores the mode and base SQL saved on the form and calls one search routine for that mode.
' Each routine appends AND conditions to the base SQL in FK02.gstrFK02_Sql, adds an ORDER BY and
' loads the result through FK01.gcnnMain.ExecuteAdapter. SearchHin can instead filter rows already
' in m_ds, and the radio handlers keep m_Aimai, which picks the matched column, in step with the
' input box.
Imports MiteRio.FK01
Imports MiteRio.Com01Def

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region " 検索処理 "

    '========================================================================================
    '   商品検索()
    '========================================================================================
    Private Sub SearchHin(ByRef PI_Bassui() As String)
        Dim FORSTR As String

        Dim strWhere_bassui As String = ""
        Dim strWhere_other As String = ""
        Dim strSelect As String = ""

        Dim retV As Com01Def.Com01Err
        Dim strErrMsg As String = ""

        Try
            ' A gstrFK02_Top of 0 means no row limit; a value such as 500 gives "SELECT TOP 500 ".
            ' Only this prefix comes before the base SQL, so gstrFK02_Sql must start with the
            ' column list.
            If (FK02.gstrFK02_Top = 0) Then
                strSelect &= "SELECT "
            Else
                strSelect &= "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '得意先
            If (Me.lblBassui1.Text <> "") Then
                ' The caption of lblBassui1 decides which code column txtBassui1_Cd filters, and
                ' any other caption adds no condition. Single quotes are doubled so that a quote
                ' inside a code stays part of the literal.
                If (Me.lblBassui1.Text = "得意先") Then
                    If (Me.txtBassui1_Cd.Text <> "") Then
                        strWhere_bassui = strWhere_bassui & " AND (HN.TOKSK_CD = '" & Me.txtBassui1_Cd.Text.Replace("'", "''") & "')"
                    End If
                    '仕入先
                ElseIf (Me.lblBassui1.Text = "仕入先") Then
                    If (Me.txtBassui1_Cd.Text <> "") Then
                        strWhere_bassui = strWhere_bassui & " AND (HN.SIRSK_CD = '" & Me.txtBassui1_Cd.Text.Replace("'", "''") & "')"
                    End If
                End If
            End If

            '事業
            If (Me.cboJigyou.SelectedItem IsNot Nothing) Then
                ' An empty Tag on the selected item means no filter. When a code is set, rows
                ' whose JIGYOU_CD is empty also match, so those rows appear under every selection.
                If (Me.cboJigyou.SelectedItem.Tag.ToString <> "") Then
                    strWhere_bassui = strWhere_bassui & " AND (HN.JIGYOU_CD = '" & Me.cboJigyou.SelectedItem.Tag.ToString.Replace("'", "''") & "' OR HN.JIGYOU_CD = '')"
                End If
            End If

            '商品分類①～⑥
            If (Me.txtHinBnrCd1.Text <> "") Then
                strWhere_bassui = strWhere_bassui & " AND (HN.HIN_BNR_CD1 = '" & Me.txtHinBnrCd1.Text.Replace("'", "''") & "')"
            End If
            If (Me.txtHinBnrCd2.Text <> "") Then
                strWhere_bassui = strWhere_bassui & " AND (HN.HIN_BNR_CD2 = '" & Me.txtHinBnrCd2.Text.Replace("'", "''") & "')"
            End If
            If (Me.txtHinBnrCd3.Text <> "") Then
                strWhere_bassui = strWhere_bassui & " AND (HN.HIN_BNR_CD3 = '" & Me.txtHinBnrCd3.Text.Replace("'", "''") & "')"
            End If
            If (Me.txtHinBnrCd4.Text <> "") Then
                strWhere_bassui = strWhere_bassui & " AND (HN.HIN_BNR_CD4 = '" & Me.txtHinBnrCd4.Text.Replace("'", "''") & "')"
            End If
            If (Me.txtHinBnrCd5.Text <> "") Then
                strWhere_bassui = strWhere_bassui & " AND (HN.HIN_BNR_CD5 = '" & Me.txtHinBnrCd5.Text.Replace("'", "''") & "')"
            End If
            If (Me.txtHinBnrCd6.Text <> "") Then
                strWhere_bassui = strWhere_bassui & " AND (HN.HIN_BNR_CD6 = '" & Me.txtHinBnrCd6.Text.Replace("'", "''") & "')"
            End If

            '構成
            If (Not ((Me.chkKousei_Nasi.Checked = True) And _
                     (Me.chkKousei_Kansei.Checked = True) And _
                     (Me.chkKousei_Set.Checked = True))) Then

                ' This runs only when at least one of the three boxes is unticked. Each ticked box
                ' adds one KOUSEI_FL equality.
                Dim lst As New List(Of String)
                If (Me.chkKousei_Nasi.Checked = True) Then lst.Add(" HN.KOUSEI_FL = " & FKDef.genmKouseiFl.Nasi & " ")
                If (Me.chkKousei_Kansei.Checked = True) Then lst.Add(" HN.KOUSEI_FL = " & FKDef.genmKouseiFl.KanseiHin & " ")
                If (Me.chkKousei_Set.Checked = True) Then lst.Add(" HN.KOUSEI_FL = " & FKDef.genmKouseiFl.SetHin & " ")

                ' One entry gives " AND ( HN.KOUSEI_FL = x )". Two entries go through the loop,
                ' which joins them with OR and closes the parenthesis after the last one: " AND (
                ' ...a  OR  ...b )".
                If (lst.Count = 1) Then
                    strWhere_bassui &= " AND (" & lst(0) & ")"
                Else
                    strWhere_bassui &= " AND ("
                    For n As Integer = 0 To lst.Count - 1
                        If (n = lst.Count - 1) Then
                            strWhere_bassui &= lst(n) & ")"
                        Else
                            strWhere_bassui &= lst(n) & " OR "
                        End If
                    Next
                End If

            End If

            '諸経費
            If Not ((Me.chkSyokeihiOff.Checked) And (Me.chkSyokeihiOn.Checked)) Then
                ' The same pattern applies to SYOKEIHI_FL, using the values 0 and 1. It is skipped
                ' when both boxes are ticked, and a single ticked box gives one equality in
                ' parentheses.
                Dim lst As New List(Of String)
                If (Me.chkSyokeihiOff.Checked = True) Then lst.Add(" HN.SYOKEIHI_FL = 0 ")
                If (Me.chkSyokeihiOn.Checked = True) Then lst.Add(" HN.SYOKEIHI_FL = 1 ")

                If (lst.Count = 1) Then
                    strWhere_bassui &= " AND (" & lst(0) & ")"
                Else
                    strWhere_bassui &= " AND ("
                    For n As Integer = 0 To lst.Count - 1
                        If (n = lst.Count - 1) Then
                            strWhere_bassui &= lst(n) & ")"
                        Else
                            strWhere_bassui &= lst(n) & " OR "
                        End If
                    Next
                End If
            End If

            ' Each non-empty term adds its own AND condition, so a row must match every term. For
            ' example, "ab cd" in Cd mode with a wildcard of "%" gives HIN_CD LIKE '%ab%' AND
            ' HIN_CD LIKE '%cd%'. In Km and Nm modes, LOWER on both sides plus the SQL Server
            ' collation Japanese_CI_AS_KS make the match case-insensitive. Nm mode accepts a match
            ' in either HIN_NM or HIN_NM2.
            Select Case Me.m_Aimai
                Case enmAimai.Cd
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (HN.HIN_CD LIKE '" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') "
                    Next
                Case enmAimai.Km
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (LOWER(HN.HIN_KM) LIKE LOWER('" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                    Next
                Case enmAimai.Nm
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND ((LOWER(HN.HIN_NM) LIKE LOWER('" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(HN.HIN_NM2) LIKE LOWER('" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') COLLATE Japanese_CI_AS_KS )) "
                    Next
            End Select

            ' The kana prefixes in m_kensakuKana are ORed together, and the whole group is ANDed
            ' with the other filters. For example, two entries ア and イ keep rows whose HIN_KM
            ' starts with either one. Reading Length requires m_kensakuKana to be set, not
            ' Nothing.
            If Me.m_kensakuKana.Length > 0 Then

                Dim sw As String = ""
                For i As Integer = 0 To Me.m_kensakuKana.Length - 1
                    If i = 0 Then
                        sw = " (HN.HIN_KM LIKE '" & Me.m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        sw = sw & " OR (HN.HIN_KM LIKE '" & Me.m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strWhere_bassui = strWhere_bassui & " AND (" & sw & ") "

            End If

            ' Every piece of strWhere_bassui begins with " AND". This means the base SQL must
            ' already end in a WHERE clause that further AND terms can follow.
            strWhere_other = strSelect & FK02.gstrFK02_Sql & strWhere_bassui

            ' A cboSortKey index of 1 sorts by the kana column and any other index sorts by code.
            ' A cboSortType index of 1 sorts descending and any other index sorts ascending.
            If Me.cboSortKey.SelectedIndex = 1 Then
                '検索順(カナ優先)
                If Me.cboSortType.SelectedIndex = 1 Then
                    strWhere_other &= "ORDER BY HN.HIN_KM DESC"
                Else
                    strWhere_other &= "ORDER BY HN.HIN_KM ASC"
                End If
            Else
                'コード順
                If Me.cboSortType.SelectedIndex = 1 Then
                    strWhere_other &= "ORDER BY HN.HIN_CD DESC"
                Else
                    strWhere_other &= "ORDER BY HN.HIN_CD ASC"
                End If
            End If

            '絞込み検索の条件（SQLのWHERE句からテーブル別名等を除去して抽出条件にする）
            If (Me.chkSiborikomi.Visible = True) And (Me.chkSiborikomi.Checked = True) Then

                ' Narrowing reuses the SQL terms as a DataTable.Select filter. Substring(4) drops
                ' the leading " AND", and the HN. prefixes, LOWER calls and collation clause are
                ' removed. For example, " AND (HN.HIN_CD LIKE 'ab%') " becomes " (HIN_CD LIKE
                ' 'ab%') ". Substring(4) is applied only when the string is non-empty, and every
                ' non-empty value starts with " AND". An empty filter makes Select return all
                ' rows.
                Dim strFindStr As String = strWhere_bassui
                If (strFindStr <> "") Then
                    strFindStr = strFindStr.Substring(4)
                    strFindStr = strFindStr.Replace("HN.", "")
                    strFindStr = strFindStr.Replace("LOWER", "")
                    strFindStr = strFindStr.Replace("COLLATE Japanese_CI_AS_KS", "")
                End If

                ' This step needs an earlier search to have filled m_ds.Tables(0). Otherwise the
                ' access throws, and the Catch block reports the error.
                Dim dtHin As DataTable = New DataTable
                dtHin = Me.m_ds.Tables(0).Clone 'レイアウトのみクローン

                Dim drs As DataRow()
                If Me.cboSortKey.SelectedIndex = 1 Then
                    '検索順(カナ優先)
                    If Me.cboSortType.SelectedIndex = 1 Then
                        drs = Me.m_ds.Tables(0).Select(strFindStr, "HIN_KM DESC")
                    Else
                        drs = Me.m_ds.Tables(0).Select(strFindStr, "HIN_KM ASC")
                    End If
                Else
                    'コード順
                    If Me.cboSortType.SelectedIndex = 1 Then
                        drs = Me.m_ds.Tables(0).Select(strFindStr, "HIN_CD DESC")
                    Else
                        drs = Me.m_ds.Tables(0).Select(strFindStr, "HIN_CD ASC")
                    End If
                End If

                ' ImportRow copies each selected row with its values into the schema-only clone,
                ' in the order that Select returned.
                For n As Integer = 0 To drs.Length - 1
                    dtHin.ImportRow(drs(n))
                Next

                ' The old first table is removed and the filtered one is added at the end. With a
                ' single table, the narrowed rows become Tables(0) again, which is where the next
                ' narrowing search reads them. No database query runs on this path.
                Me.m_ds.Tables.RemoveAt(0)
                Me.m_ds.Tables.Add(dtHin)

            Else
                ' Ok and Inv both count as success, and any other result code sets the failure
                ' message shown in Finally.
                retV = FK01.gcnnMain.ExecuteAdapter(strWhere_other, Me.m_ds, "")

                '処理結果の判断'
                If ((retV <> Com01Def.Com01Err.Ok) And (retV <> Com01Def.Com01Err.Inv)) Then
                    strErrMsg = "商品マスタの読み込みに失敗しました。"
                End If
            End If

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method. The message therefore names
            ' this form's type and SearchHin under the exception text.
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & objFrame.GetMethod.Name
        Finally
            ' The Finally block shows at most one message, whether it came from a failed result
            ' code or an exception. Nothing is rethrown, so the routine returns normally after the
            ' message.
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' [FK02]摘要マスタ検索関数
    ''' </summary>
    ''' <param name="PI_Bassui">[IN]曖昧検索条件</param>
    Private Sub SearchTekiyou(ByRef PI_Bassui() As String)
        Dim FORSTR As String

        Dim strWhere_bassui As String = ""
        Dim strWhere_other As String = ""
        Dim strSelect As String = ""

        Dim retV As Com01Def.Com01Err
        Dim strErrMsg As String = ""

        Try
            ' The row limit works the same way as in SearchHin: 0 adds no TOP clause.
            If (FK02.gstrFK02_Top = 0) Then
                strSelect &= "SELECT "
            Else
                strSelect &= "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            ' There is no Km case here, so Km mode adds no term filter and returns every row the
            ' base SQL gives, up to the TOP limit. Nm mode matches either TEKI_NM1 or TEKI_NM2.
            Select Case Me.m_Aimai
                Case enmAimai.Cd
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (TY.TEKI_CD LIKE '" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') "
                    Next
                Case enmAimai.Nm
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND ((LOWER(TY.TEKI_NM1) LIKE LOWER('" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(TY.TEKI_NM2) LIKE LOWER('" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                    Next
            End Select

            strWhere_other = strSelect & FK02.gstrFK02_Sql & strWhere_bassui
            ' Rows are always sorted by TEKI_CD, and cboSortKey is not read here. Only the
            ' direction comes from cboSortType.
            If Me.cboSortType.SelectedIndex = 1 Then
                strWhere_other &= "ORDER BY TY.TEKI_CD DESC"
            Else
                strWhere_other &= "ORDER BY TY.TEKI_CD ASC"
            End If

            ' The result replaces whatever ExecuteAdapter puts into m_ds, and no narrowing path
            ' exists for this mode.
            retV = FK01.gcnnMain.ExecuteAdapter(strWhere_other, Me.m_ds, "")

            '処理結果の判断'

            If ((retV <> Com01Def.Com01Err.Ok) And (retV <> Com01Def.Com01Err.Inv)) Then
                strErrMsg = "摘要マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & objFrame.GetMethod.Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' [FK02]口座マスタ検索関数
    ''' </summary>
    ''' <param name="PI_Bassui">[IN]曖昧検索条件</param>
    Private Sub SearchKoza(ByRef PI_Bassui() As String)
        Dim FORSTR As String

        Dim strWhere_bassui As String = ""
        Dim strWhere_other As String = ""
        Dim strSelect As String = ""

        Dim retV As Com01Def.Com01Err
        Dim strErrMsg As String = ""

        Try
            If (FK02.gstrFK02_Top = 0) Then
                strSelect &= "SELECT "
            Else
                strSelect &= "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            ' Km mode matches KANAMEIGI without LOWER or an explicit collation, so the column's
            ' own collation decides case handling. Nm mode sets the collation but uses no LOWER.
            Select Case Me.m_Aimai
                Case enmAimai.Cd
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (KO.KOZA_CD LIKE '" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') "
                    Next
                Case enmAimai.Km
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (KO.KANAMEIGI LIKE '" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') "
                    Next
                Case enmAimai.Nm
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (KO.KOZA_NM LIKE '" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%' COLLATE Japanese_CI_AS_KS )"
                    Next
            End Select

            strWhere_other = strSelect & FK02.gstrFK02_Sql & strWhere_bassui

            ' Sorting works as in SearchHin, using KANAMEIGI for index 1 and KOZA_CD otherwise.
            If Me.cboSortKey.SelectedIndex = 1 Then
                '検索順(カナ優先)
                If Me.cboSortType.SelectedIndex = 1 Then
                    strWhere_other &= "ORDER BY KO.KANAMEIGI DESC"
                Else
                    strWhere_other &= "ORDER BY KO.KANAMEIGI ASC"
                End If
            Else
                'コード順
                If Me.cboSortType.SelectedIndex = 1 Then
                    strWhere_other &= "ORDER BY KO.KOZA_CD DESC"
                Else
                    strWhere_other &= "ORDER BY KO.KOZA_CD ASC"
                End If
            End If

            ' The query is sent the same way as the other modes, and it replaces the m_ds contents
            ' on success.
            retV = FK01.gcnnMain.ExecuteAdapter(strWhere_other, Me.m_ds, "")

            '処理結果の判断'
            If ((retV <> Com01Def.Com01Err.Ok) And (retV <> Com01Def.Com01Err.Inv)) Then
                strErrMsg = "口座マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & objFrame.GetMethod.Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' [FK02]部署マスタ検索関数
    ''' </summary>
    ''' <param name="PI_Bassui">[IN]曖昧検索条件</param>
    Private Sub SearchBusyo(ByRef PI_Bassui() As String)
        Dim FORSTR As String

        Dim strWhere_bassui As String = ""
        Dim strWhere_other As String = ""
        Dim strSelect As String = ""

        Dim retV As Com01Def.Com01Err
        Dim strErrMsg As String = ""

        Try
            If (FK02.gstrFK02_Top = 0) Then
                strSelect &= "SELECT "
            Else
                strSelect &= "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            ' Code, kana and name terms are each ANDed per term, following the SearchHin pattern
            ' but using the BS columns.
            Select Case Me.m_Aimai
                Case enmAimai.Cd
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (BS.BUSYO_CD LIKE '" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') "
                    Next
                Case enmAimai.Km
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (LOWER(BS.BUSYO_KM) LIKE LOWER('" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                    Next
                Case enmAimai.Nm
                    For Each FORSTR In PI_Bassui
                        If (FORSTR <> "") Then strWhere_bassui = strWhere_bassui & " AND (LOWER(BS.BUSYO_NM) LIKE LOWER('" & Me.m_TopWiidCard & Com06_ForSql(FORSTR, False) & "%') COLLATE Japanese_CI_AS_KS )"
                    Next
            End Select

            ' The kana prefixes from m_kensakuKana are ORed against BUSYO_KM, and the group is
            ' ANDed onto the term filters.
            If Me.m_kensakuKana.Length > 0 Then

                Dim sw As String = ""
                For i As Integer = 0 To Me.m_kensakuKana.Length - 1
                    If i = 0 Then
                        sw = " (BS.BUSYO_KM LIKE '" & Me.m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        sw = sw & " OR (BS.BUSYO_KM LIKE '" & Me.m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strWhere_bassui = strWhere_bassui & " AND (" & sw & ") "

            End If

            strWhere_other = strSelect & FK02.gstrFK02_Sql & strWhere_bassui
            ' Rows are always sorted by BUSYO_CD, and cboSortKey is ignored for this mode.
            If Me.cboSortType.SelectedIndex = 1 Then
                strWhere_other &= "ORDER BY BS.BUSYO_CD DESC"
            Else
                strWhere_other &= "ORDER BY BS.BUSYO_CD ASC"
            End If

            ' Result codes are checked as in the other routines, and only codes other than Ok and
            ' Inv produce a message.
            retV = FK01.gcnnMain.ExecuteAdapter(strWhere_other, Me.m_ds, "")

            '処理結果の判断'
            If ((retV <> Com01Def.Com01Err.Ok) And (retV <> Com01Def.Com01Err.Inv)) Then
                strErrMsg = "部署マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & objFrame.GetMethod.Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#End Region

#Region " 押下イベント "

    Private Sub radBassuiCd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiCd.CheckedChanged
        ' The handler runs on every CheckedChanged of its button and checks only whether m_Aimai
        ' already equals its mode. A change clears txtAimai, so terms typed for the previous
        ' column are not reused. It also sets the IME mode for code input.
        If (Me.m_Aimai = enmAimai.Cd) Then
        Else
            Me.m_Aimai = enmAimai.Cd
            Me.txtAimai.Text = ""
            Me.txtAimai.ImeMode = gusrEditerCharSet_MstCd.ImeMode
        End If
    End Sub

    Private Sub radBassuiKm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiKm.CheckedChanged
        If (Me.m_Aimai = enmAimai.Km) Then
        Else
            ' Kana mode switches input to half-width katakana.
            Me.m_Aimai = enmAimai.Km
            Me.txtAimai.Text = ""
            Me.txtAimai.ImeMode = ImeMode.KatakanaHalf
        End If
    End Sub

    Private Sub radBassuiNm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiNm.CheckedChanged
        If (Me.m_Aimai = enmAimai.Nm) Then
        Else
            ' Name mode switches input to hiragana.
            Me.m_Aimai = enmAimai.Nm
            Me.txtAimai.Text = ""
            Me.txtAimai.ImeMode = ImeMode.Hiragana
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        ' Index 0 requires cboJigyou to have at least one item. The item-class boxes, check boxes
        ' and sort combos keep their current values.
        Me.cboJigyou.SelectedIndex = 0
        Me.txtAimai.Text = ""
        Me.txtBassui1_Cd.Text = ""
        Me.lblBassui1_Rm.Text = ""

    End Sub

    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        ' Double-clicking a grid cell acts like pressing OK, and passes Nothing as both sender and
        ' event arguments.
        Me.btnOk_Click(Nothing, Nothing)

    End Sub

    Private Sub spdMain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMain.Enter
    End Sub

    Private Sub spdMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMain.Leave
    End Sub


#End Region

#Region " 非同期処理 "

    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        Dim PI_Bassui As String()
        Dim strErrMsg As String = ""

        Try

            ' The result is set to -255 before any work, and no later step in this handler changes
            ' it, whatever the search outcome.
            e.Result = -255

            ' Splitting on single spaces keeps empty entries. For example, "ab  cd" gives
            ' {"ab","","cd"}, and the routines skip the empty one. An empty box gives one empty
            ' term and so adds no term filter.
            PI_Bassui = Split(Me.txtAimai.Text, " ")

            ' cboBasyo index 0 turns every term into a contains match ('%ab%'). Any other index
            ' gives a starts-with match ('ab%').
            If (Me.cboBasyo.SelectedIndex = 0) Then
                Me.m_TopWiidCard = "%"
            Else
                Me.m_TopWiidCard = ""
            End If

            'FK02オープン時に指定されたパターンで動作保持
            FK02.genmFK02_Mode = Me.m_iniFK02Mode
            ' The FK02 globals are reset from the form's stored copies before each run. The
            ' routines read the base SQL and the mode from those globals.
            FK02.gstrFK02_Sql = Me.m_iniSql
            Select Case FK02.genmFK02_Mode
                Case FK02.FK02Mode.Toksk : Me.SearchToksk(PI_Bassui)    '得意先マスタ
                Case FK02.FK02Mode.Seqsk : Me.SearchSeqsk(PI_Bassui)    '請求先マスタ
                Case FK02.FK02Mode.Sirsk : Me.SearchSirsk(PI_Bassui)    '仕入先マスタ
                Case FK02.FK02Mode.Sihsk : Me.SearchSihsk(PI_Bassui)     '支払先マスタ
                Case FK02.FK02Mode.Nounyu : Me.SearchNounyu(PI_Bassui)    '納入先マスタ
                Case FK02.FK02Mode.Chokuso : Me.SearchChokuso(PI_Bassui)    '直送先マスタ
                Case FK02.FK02Mode.Unsou : Me.SearchUnsou(PI_Bassui)    '運送業者マスタ
                Case FK02.FK02Mode.Soufu : Me.SearchSoufu(PI_Bassui)    '送付先マスタ
                Case FK02.FK02Mode.Hin : Me.SearchHin(PI_Bassui)    '商品マスタ
                Case FK02.FK02Mode.Tekiyou : Me.SearchTekiyou(PI_Bassui) '摘要マスタ
                Case FK02.FK02Mode.Koza : Me.SearchKoza(PI_Bassui)   '口座マスタ
                Case FK02.FK02Mode.Busyo : Me.SearchBusyo(PI_Bassui) '部署マスタ
                ' Toksk_2 matches here but calls no routine, so m_ds keeps its previous contents.
                Case FK02.FK02Mode.Toksk_2 '消費税改正対応、得意先マスタ
            End Select

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objFrame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf & objFrame.GetMethod.Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged

    End Sub

#End Region


End Class
