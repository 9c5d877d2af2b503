''' <summary>
''' Saves the settings held in the nine shared typKinouInfo lists to the database inside one
''' transaction, returning 0 on success and -255 on any failure, with the reason in PO_ErrMsg. It
''' first takes update locks on the company's C15_UNYO rows for program 'Kinou' with an empty
''' TAN_CD, and on all of the company's C11_KOUMOKU rows. It then walks the lists in a fixed order
''' and writes each entry whose UNYO_VAL_New differs from UNYO_VAL. The new value is also copied to
''' the C11_KOUMOKU items named in that entry's BIKOU_3. Every value put into the SQL text goes
''' through SqlEsc except the fixed document code and the server time.
''' </summary>
Module MDL_C10_001
    Public Function KousinKinou(ByRef PO_ErrMsg As String) As Integer
        Dim ComErr As Com01Def.Com01Err
        Dim w_Rs As Data.DataSet = Nothing
        Dim w_KinouList As List(Of typKinouInfo) = Nothing
        Dim w_Denbun As String
        ' -255 is the failure result and becomes 0 only after the commit; the Finally block uses
        ' that to decide whether to roll back.
        Dim w_Ret As Integer = -255
        Dim w_RowCnt As Integer
        ' True between a successful BeginTrans and the Commit; Finally rolls back only while it is
        ' set.
        Dim w_BeginTran As Boolean
        Dim strSql As String
        Dim Cnt As Integer
        Dim w_sCommon As String

        Try
            '開始()
            PO_ErrMsg = ""

            'トランザクションの開始
            ComErr = FK01.gcnnMain.BeginTrans
            If ComErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            w_BeginTran = True
            'ロック
            strSql = "SELECT UNYO_KEY FROM C15_UNYO WITH (UPDLOCK) "

            strSql = strSql & " WHERE "
            strSql = strSql & " TAN_CD = '' AND "                    '担当者コード 
            strSql = strSql & " PG_ID = 'Kinou' AND "   'プログラムID 
            strSql = strSql & " KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' "   '会社コード 

            w_Rs = New DataSet
            ComErr = FK01.gcnnMain.ExecuteAdapter(strSql, w_Rs, "")
            If ComErr < 0 Then
                PO_ErrMsg = "運用設定マスタ（伝票機能データ）のロックに失敗しました。"
                Exit Try
            End If
            w_Rs.Dispose()
            w_Rs = Nothing

            'ロック
            strSql = "SELECT SIYO_KBN FROM C11_KOUMOKU WITH (UPDLOCK) "

            strSql = strSql & " WHERE "
            strSql = strSql & " KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' "   '会社コード 

            w_Rs = New DataSet
            ComErr = FK01.gcnnMain.ExecuteAdapter(strSql, w_Rs, "")
            If ComErr < 0 Then
                PO_ErrMsg = "項目スキップのロックに失敗しました。"
                Exit Try
            End If
            w_Rs.Dispose()
            w_Rs = Nothing

            ' Each pass pairs one shared list with the code written to DEN_BNR_CD, for example
            ' pass 2 takes m_KinouSha with code "3"; the codes do not follow the pass number, so a
            ' list and its code must be changed together.
            For Cnt = 0 To 8
                Select Case Cnt
                    Case 0
                        w_KinouList = m_KinouHtu
                        w_Denbun = "0"
                    Case 1
                        w_KinouList = m_KinouSir
                        w_Denbun = "1"
                    Case 2
                        w_KinouList = m_KinouSha
                        w_Denbun = "3"
                    Case 3
                        w_KinouList = m_KinouMit
                        w_Denbun = "C"
                    Case 4
                        w_KinouList = m_KinouJyu
                        w_Denbun = "4"
                    Case 5
                        w_KinouList = m_KinouUri
                        w_Denbun = "5"
                    Case 6
                        w_KinouList = m_KinouNyukn
                        w_Denbun = "6"
                    Case 7
                        w_KinouList = m_KinouNsk
                        w_Denbun = "7"
                    Case Else
                        w_KinouList = m_KinouPrd
                        w_Denbun = "A"
                End Select

                ' Only entries whose value to save differs from the loaded value are written, so a
                ' list with no changes, or an empty list, issues no SQL.
                For w_Idx As Integer = 0 To w_KinouList.Count - 1
                    If w_KinouList(w_Idx).UNYO_VAL <> w_KinouList(w_Idx).UNYO_VAL_New Then
                        strSql = "UPDATE C15_UNYO SET "
                        strSql = strSql & " UNYO_VAL = '" & SqlEsc(w_KinouList(w_Idx).UNYO_VAL_New) & "', "
                        strSql = strSql & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
                        strSql = strSql & " INPMAN = '" & SqlEsc(FK01.gstrInpMan) & "', "
                        ' CNTER is raised by one on every write of the row.
                        strSql = strSql & " CNTER = CNTER+1 "
                        strSql = strSql & "WHERE "
                        strSql = strSql & " UNYO_KEY = '" & SqlEsc(w_KinouList(w_Idx).UNYO_KEY) & "' AND "           '運用キー
                        strSql = strSql & " TAN_CD = '' AND "                    '担当者コード 
                        strSql = strSql & " PG_ID = 'Kinou' AND "   'プログラムID 
                        strSql = strSql & " KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' "   '会社コード 

                        ComErr = FK01.gcnnMain.RunSql(strSql, w_RowCnt)
                        ' The key update must touch exactly one row; any other row count is
                        ' reported as missing data for that UNYO_KEY, and the method ends and
                        ' rolls back.
                        If Not (ComErr = Com01Def.Com01Err.Ok And w_RowCnt = 1) Then
                            If w_RowCnt <> 1 Then
                                PO_ErrMsg = "運用設定マスタにデータがありません（伝票機能 運用設定キー[" & w_KinouList(w_Idx).UNYO_KEY & "]）"
                            Else
                                PO_ErrMsg = "運用設定マスタの更新に失敗しました（伝票機能）"
                            End If
                            Exit Try
                        ElseIf ComErr <> Com01Def.Com01Err.Ok Then
                            PO_ErrMsg = "。"
                            Exit Try
                        End If
                        ' BIKOU_3 holds comma-separated item codes, so "A1,B2" gives two updates
                        ' setting SIYO_KBN to the new value; the empty check keeps Split from
                        ' producing a single empty code.
                        If w_KinouList(w_Idx).BIKOU_3 <> "" Then
                            For Each w_sCommon In Split(w_KinouList(w_Idx).BIKOU_3, ",")
                                strSql = "UPDATE C11_KOUMOKU "
                                strSql = strSql & "SET"
                                strSql = strSql & " SIYO_KBN = '" & SqlEsc(w_KinouList(w_Idx).UNYO_VAL_New) & "', "
                                strSql = strSql & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
                                strSql = strSql & " INPMAN = '" & SqlEsc(FK01.gstrInpMan) & "',"
                                strSql = strSql & " CNTER = CNTER + 1 "
                                strSql = strSql & "WHERE"
                                strSql = strSql & " DEN_BNR_CD = '" & w_Denbun & "' AND"                  '伝票区分コード
                                strSql = strSql & " KOUMOKU = '" & SqlEsc(w_sCommon) & "' AND"                  '項目コード
                                strSql = strSql & " KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' "   '会社コード 

                                ' The row count is not checked here, so an item code that matches
                                ' no row is accepted without error.
                                ComErr = FK01.gcnnMain.RunSql(strSql, w_RowCnt)
                                If ComErr <> Com01Def.Com01Err.Ok Then
                                    PO_ErrMsg = "項目スキップの更新に失敗しました（項目コード[" & w_sCommon & "]）"
                                    Exit Try
                                End If
                            Next
                        End If
                    End If
                Next
            Next
            'コミット
            FK01.gcnnMain.Commit()
            ' Cleared right after the commit so the Finally block cannot roll back work that is
            ' already committed.
            w_BeginTran = False

            w_Ret = 0

        Catch exp As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message ends with its type and
            ' method name.
            Dim sm As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = sm.GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + _
                                      vbCrLf + sf.GetMethod().Name
        Finally
            ' Reached on every Exit Try path and after any exception, since w_Ret is still -255 in
            ' each of those cases.
            If w_Ret <> 0 And w_BeginTran Then
                'ロールバック
                FK01.gcnnMain.RollBack()
                w_BeginTran = False
            End If

            ' Disposes a DataSet left open when a lock query failed before its own Dispose ran.
            If w_Rs IsNot Nothing Then
                w_Rs.Dispose()
                w_Rs = Nothing
            End If
        End Try

        KousinKinou = w_Ret
    End Function

    'SQL文字列リテラル用エスケープ
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, and each single quote is doubled so the value stays
        ' inside its quoted literal, for example ab'c is written as 'ab''c'.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

End Module
