' Looks up carrier, sender and product master records for the current company, either directly by
' code or through the shared selection dialog FRM_FK02_001. Each search clears its shared result
' record, builds an SQL string with an optional usage-flag filter and the company condition from
' FK01.gstrKaiCd, then branches on PI_ShowDisp. For the dialog, the search mode, the SQL and a
' reset gblnFK02_Select flag go into module-wide fields before the modal form opens, and that flag
' afterwards decides between 0 and 100. Without the dialog, the query runs on FK01.gcnnMain and
' its first row is copied into the shared record, giving 0, 15 or -255. The product search also
' reads module fields that its Finally block clears, so callers must set them again before every
' call.
Partial Public Module FK02
    ' ******************************************************************************
    '   処 理 名 : FK02 共通検索処理群
    '   備    考 : 
    '              FK02_Search_Unsou()              ・・・  運送会社コードを入力して運送会社マスタを読み込む
    '              FK02_Search_Soufu()              ・・・  送付元コードを入力して送付元マスタを読み込む
    '              FK02_Search_Hin()                ・・・  品名コードを入力して商品マスタを読み込む
    ' ******************************************************************************

#Region "クラス定数"
#End Region
#Region "クラス変数"

#End Region

#Region "運送会社マスタ検索処理"

    ''' <summary>
    ''' [機能]  運送会社コードを入力して運送会社マスタを読み込む
    ''' [引数]  PI_UnsouCd     - I : 運送会社コード
    '''         PI_ShowDisp    - I : 一覧表示するか否か？
    ''' [戻値]  0              - 該当あり（一覧表示時は選択あり）
    '''         100            - 一覧表示で選択なし
    '''         15             - 該当なし
    '''         -255           - エラー
    ''' </summary>
    Public Function FK02_Search_Unsou(
                    ByVal PI_UnsouCd As String,
                    ByVal PI_ShowDisp As Boolean,
                    Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim strSQL1 As String
        Dim ds As DataSet = Nothing
        Dim frm As FRM_FK02_001 = Nothing
        ' Value returned after the Try block when no earlier Return fires; only the Inv branch
        ' changes it, to 15, so exceptions and failed reads both end as -255.
        Dim errFlg As Integer = -255

        ' A non-empty message is the only trigger for the warning box in Finally; the no-match
        ' path leaves it empty, so 15 comes back without any message.
        Dim errMessage As String = ""

        Try
            ' The VB Trim function turns Nothing into an empty string, so the code is always a
            ' string when it is quoted into the SQL.
            PI_UnsouCd = Trim(PI_UnsouCd)

#Region "前処理"

            '検索レコードのクリア
            gusrFK02_Unsou.Initialize()

#End Region

            strSQL1 = ""

            ' SELECT is prepended only for the direct lookup; in dialog mode the text stored in
            ' gstrFK02_Sql begins at the column list.
            If PI_ShowDisp = False Then strSQL1 &= "SELECT"

            strSQL1 &= " US.UNSOU_CD,"
            strSQL1 &= " US.UNSOU_NM "

            strSQL1 &= "FROM"
            strSQL1 &= " M35_UNSOU AS US "

            strSQL1 &= "WHERE"

            ' Each optional condition ends in AND and the company condition always closes the
            ' clause, so any mix of filters stays valid; Replace doubles quotes for the literal.
            ' Example: code A'1 with SiyoOn gives WHERE US.UNSOU_CD = 'A''1' AND US.SIYO_KBN = 1
            ' AND US.KAISYA_CD = '<company>'.
            If PI_ShowDisp = False Then strSQL1 &= " US.UNSOU_CD = '" & Replace(PI_UnsouCd, "'", "''") & "' AND"

            ' SiyoAll, the default, adds no usage condition; SiyoOn and SiyoOff require SIYO_KBN
            ' to be 1 or 0.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL1 &= " US.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL1 &= " US.SIYO_KBN = 0 AND"
            End If

            strSQL1 &= " US.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' Mode, flag and SQL must be in the module fields before ShowDialog; resetting the
            ' flag first keeps a selection from an earlier search from turning this one into a 0.
            If PI_ShowDisp Then
                genmFK02_Mode = FK02Mode.Unsou
                gblnFK02_Select = False

                gstrFK02_Sql = strSQL1

                frm = New FRM_FK02_001
                frm.ShowDialog()

                ' Setting frm to Nothing keeps Finally from disposing it a second time; Finally
                ' still runs after the Return below.
                frm.Dispose() : frm = Nothing

                If gblnFK02_Select = True Then
                    Return 0
                Else
                    Return 100
                End If
            Else
                ds = New DataSet
                ' Only the first row of the first table is copied when the result is Ok; any
                ' further matching rows are ignored.
                rtn = FK01.gcnnMain.ExecuteAdapter(strSQL1, ds, "")

                If rtn = Com01Def.Com01Err.Ok Then
                    With gusrFK02_Unsou
                        .UNSOU_CD = ds.Tables(0).Rows(0).Item("UNSOU_CD").ToString.Trim
                        .UNSOU_NM = ds.Tables(0).Rows(0).Item("UNSOU_NM").ToString.Trim
                    End With

                    ' Cleared for the same reason as frm, so Finally skips a second Dispose.
                    ds.Dispose() : ds = Nothing

                    Return 0

                ElseIf rtn = Com01Def.Com01Err.Inv Then
                    ' Inv maps to 15, which the summary lists as no match.
                    errFlg = 15

                Else
                    errMessage = "運送会社マスタの読み込みに失敗しました。"

                End If
            End If

        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message shows
            ' the exception text, the module type and the method name.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)

            errMessage = ex.Message & vbCrLf & vbCrLf _
                       & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                       & objStackFrame.GetMethod.Name

        Finally
            ' Dispose errors are swallowed so the warning box below is still reached.
            If Not frm Is Nothing Then
                Try
                    frm.Dispose()
                Catch exCRDispose As Exception

                End Try
            End If

            If Not ds Is Nothing Then
                Try
                    ds.Dispose()
                Catch exDSDispose As Exception

                End Try
            End If

            If errMessage <> "" Then
                MessageBox.Show( _
                    errMessage, _
                    C_MODULE_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
        End Try

        ' Reached only when no Return fired: 15 after no match, otherwise -255.
        Return errFlg
    End Function

#End Region

#Region "送付元マスタ検索処理"

    ''' <summary>
    ''' Same flow and return codes as FK02_Search_Unsou, against M36_SOUFU, with FK02Mode.Soufu for
    ''' the dialog and gusrFK02_Soufu as the shared record.
    ''' </summary>
    Public Function FK02_Search_Soufu(
                    ByVal PI_SoufuCd As String,
                    ByVal PI_ShowDisp As Boolean,
                    Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer


        Dim rtn As Com01Def.Com01Err
        Dim strSQL1 As String
        Dim ds As DataSet = Nothing
        Dim frm As FRM_FK02_001 = Nothing
        Dim errFlg As Integer = -255

        Dim errMessage As String = ""

        Try
            PI_SoufuCd = Trim(PI_SoufuCd)

#Region "前処理"

            '検索レコードのクリア
            gusrFK02_Soufu.Initialize()

#End Region

            strSQL1 = ""

            If PI_ShowDisp = False Then strSQL1 &= "SELECT"

            strSQL1 &= " SF.SOUFU_CD,"
            strSQL1 &= " SF.SOUFU_KM,"
            strSQL1 &= " SF.SOUFU_NM1,"
            strSQL1 &= " SF.SOUFU_NM2,"
            strSQL1 &= " SF.SOUFU_RM,"
            strSQL1 &= " SF.POST_NO,"
            strSQL1 &= " SF.ADR1,"
            strSQL1 &= " SF.ADR2,"
            strSQL1 &= " SF.TELNO "

            strSQL1 &= "FROM"
            strSQL1 &= " M36_SOUFU AS SF "

            strSQL1 &= "WHERE"

            ' Same quoting and AND chaining as the carrier search; the code condition is added
            ' only for the direct lookup.
            If PI_ShowDisp = False Then strSQL1 &= " SF.SOUFU_CD = '" & Replace(PI_SoufuCd, "'", "''") & "' AND"

            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL1 &= " SF.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL1 &= " SF.SIYO_KBN = 0 AND"
            End If

            strSQL1 &= " SF.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            If PI_ShowDisp Then
                genmFK02_Mode = FK02Mode.Soufu
                gblnFK02_Select = False

                gstrFK02_Sql = strSQL1

                frm = New FRM_FK02_001
                frm.ShowDialog()

                frm.Dispose() : frm = Nothing

                If gblnFK02_Select = True Then
                    Return 0
                Else
                    Return 100
                End If
            Else
                ds = New DataSet
                rtn = FK01.gcnnMain.ExecuteAdapter(strSQL1, ds, "")

                If rtn = Com01Def.Com01Err.Ok Then
                    ' Eight of the selected columns are copied into the record, trimmed, from the
                    ' first row.
                    With gusrFK02_Soufu
                        .SOUFU_CD = ds.Tables(0).Rows(0).Item("SOUFU_CD").ToString.Trim
                        .SOUFU_NM1 = ds.Tables(0).Rows(0).Item("SOUFU_NM1").ToString.Trim
                        .SOUFU_NM2 = ds.Tables(0).Rows(0).Item("SOUFU_NM2").ToString.Trim
                        .SOUFU_RM = ds.Tables(0).Rows(0).Item("SOUFU_RM").ToString.Trim
                        .POST_NO = ds.Tables(0).Rows(0).Item("POST_NO").ToString.Trim
                        .ADR1 = ds.Tables(0).Rows(0).Item("ADR1").ToString.Trim
                        .ADR2 = ds.Tables(0).Rows(0).Item("ADR2").ToString.Trim
                        .TELNO = ds.Tables(0).Rows(0).Item("TELNO").ToString.Trim
                    End With

                    ds.Dispose() : ds = Nothing

                    Return 0

                ElseIf rtn = Com01Def.Com01Err.Inv Then
                    ' No match returns 15 without a message box.
                    errFlg = 15

                Else
                    errMessage = "送付元マスタの読み込みに失敗しました。"

                End If
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)

            errMessage = ex.Message & vbCrLf & vbCrLf _
                       & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                       & objStackFrame.GetMethod.Name

        Finally
            If Not frm Is Nothing Then
                Try
                    frm.Dispose()
                Catch exCRDispose As Exception

                End Try
            End If

            If Not ds Is Nothing Then
                Try
                    ds.Dispose()
                Catch exDSDispose As Exception

                End Try
            End If

            If errMessage <> "" Then
                MessageBox.Show( _
                    errMessage, _
                    C_MODULE_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
        End Try

        Return errFlg
    End Function

#End Region

#Region "商品マスタ検索処理"
    ''' <summary>
    ''' [機能]  品名コードを入力して商品マスタを読み込む
    ''' [引数]  PI_HinCd       - I : 商品コード
    '''         PI_ShowDisp    - I : 一覧表示するか否か？
    ''' [戻値]  0              - 該当あり（一覧表示時は選択あり）
    '''         100            - 一覧表示で選択なし
    '''         15             - 該当なし
    '''         -255           - エラー
    ''' </summary>
    Public Function FK02_Search_Hin(ByVal PI_HinCd As String,
                                    ByVal PI_ShowDisp As Boolean,
                                    Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll,
                                    Optional ByVal PI_TokskCd As String = "",
                                    Optional ByVal PI_SirskCd As String = "",
                                    Optional ByVal PI_JigyouCd As String = "",
                                    Optional ByVal PI_ZaikoYou As Integer = 0,
                                    Optional ByVal PI_TaisyoCheckOn As Integer = 0,
                                    Optional ByVal PI_TaisyoLockOn As Integer = 0,
                                    Optional ByVal PI_TukaCd As String = "",
                                    Optional ByVal PI_SyokeihiCheckOn As Integer = 0,
                                    Optional ByVal PI_SyokeihiLockOn As Integer = 0) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim strSQL1 As String
        Dim ds As DataSet = Nothing
        Dim frm As FRM_FK02_001 = Nothing
        Dim errFlg As Integer = -255

        Dim errMessage As String = ""

        Try
            ' Every string option is trimmed, so a blank or Nothing argument counts as "not given"
            ' in the empty-string checks below.
            PI_HinCd = Trim(PI_HinCd)
            PI_TokskCd = Trim(PI_TokskCd)
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' This module field is trimmed here and cleared again in Finally with the other
            ' per-call fields.
            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop)
            PI_TukaCd = Trim(PI_TukaCd)

#Region "前処理"

            '検索レコードのクリア
            gusrFK02_Hin.Initialize()

#End Region

            strSQL1 = ""

            If PI_ShowDisp = False Then strSQL1 &= "SELECT"

            ' HN.* brings every product column, which SetHinRec and the dialog receive along with
            ' the joined columns named below.
            strSQL1 &= " HN.HIN_CD, HN.HIN_KM, HN.HIN_NM, HN.HIN_NM2,"
            strSQL1 &= " HN.*,"
            ' ISNULL turns missing LEFT JOIN matches into empty strings, so the converted values
            ' are never database nulls.
            strSQL1 &= " ISNULL(SK.SOUKO_RM, '') AS M50_SOUKO_RM,"
            strSQL1 &= " ISNULL(SK.JIGYOU_CD, '') AS M50_JIGYOU_CD,"

            '品名置換時は部品表側の品名は利用しない
            If gusrFK02_HinOutTokskCd <> "" Then
                ' All four print-name columns exist in every branch, so the result shape does not
                ' depend on the join; the customer code wins over the supplier code, and with
                ' neither set all four are empty.
                strSQL1 &= " ISNULL(M09.HIN_NM, '') AS M09_HIN_NM,"
                strSQL1 &= " ISNULL(M09.HIN_NM2, '') AS M09_HIN_NM2,"
                strSQL1 &= " '' AS M10_HIN_NM,"
                strSQL1 &= " '' AS M10_HIN_NM2,"
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                strSQL1 &= " '' AS M09_HIN_NM,"
                strSQL1 &= " '' AS M09_HIN_NM2,"
                strSQL1 &= " ISNULL(M10.HIN_NM, '') AS M10_HIN_NM,"
                strSQL1 &= " ISNULL(M10.HIN_NM2, '') AS M10_HIN_NM2,"
            Else
                strSQL1 &= " '' AS M09_HIN_NM,"
                strSQL1 &= " '' AS M09_HIN_NM2,"
                strSQL1 &= " '' AS M10_HIN_NM,"
                strSQL1 &= " '' AS M10_HIN_NM2,"
            End If

            ' Customer and supplier short names default to a single space instead of an empty
            ' string.
            strSQL1 &= " ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,"
            strSQL1 &= " ISNULL(SR.SIRSK_RM, ' ') AS SIRSK_RM "

            strSQL1 &= "FROM"
            strSQL1 &= " M52_HIN AS HN "

            ' The LEFT JOINs keep products that have no matching warehouse, customer or supplier
            ' row; each join also matches on company code.
            strSQL1 &= " LEFT JOIN M50_SOUKO AS SK ON "
            strSQL1 &= " HN.KAISYA_CD = SK.KAISYA_CD AND"
            strSQL1 &= " HN.SOUKO_CD = SK.SOUKO_CD "

            strSQL1 &= " LEFT JOIN M32_TOKSK AS TK ON "
            strSQL1 &= " TK.KAISYA_CD = HN.KAISYA_CD AND"
            strSQL1 &= " TK.TOKSK_CD = HN.TOKSK_CD "

            strSQL1 &= " LEFT JOIN M42_SIRSK AS SR ON "
            strSQL1 &= " SR.KAISYA_CD = HN.KAISYA_CD AND"
            strSQL1 &= " SR.SIRSK_CD = HN.SIRSK_CD "

            '品名置換時は部品表の得意先品名、仕入先品名を参照
            If gusrFK02_HinOutTokskCd <> "" Then
                ' This join choice must stay in step with the select list above: M09 only for a
                ' customer code, M10 only for a supplier code, so the aliases referenced there
                ' always exist.
                strSQL1 &= " LEFT JOIN M09_TOKSK_HIN_INSATU AS M09 ON "
                strSQL1 &= " M09.TOKSK_CD = '" & Replace(gusrFK02_HinOutTokskCd, "'", "''") & "' AND "
                strSQL1 &= " M09.HIN_CD = HN.HIN_CD AND "
                strSQL1 &= " M09.KAISYA_CD = HN.KAISYA_CD "
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                strSQL1 &= " LEFT JOIN M10_SIRSK_HIN_INSATU AS M10 ON "
                strSQL1 &= " M10.SIRSK_CD = '" & Replace(gusrFK02_HinOutSirskCd, "'", "''") & "' AND "
                strSQL1 &= " M10.HIN_CD = HN.HIN_CD AND "
                strSQL1 &= " M10.KAISYA_CD = HN.KAISYA_CD "
            End If

            strSQL1 &= "WHERE "

            ' Only the direct lookup filters on the product code; the dialog query lists all
            ' matching products.
            If PI_ShowDisp = False Then strSQL1 &= " HN.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND"

            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL1 &= " HN.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL1 &= " HN.SIYO_KBN = 0 AND"
            End If

            ' Only the value 1 adds the stock-managed filter; 0 or any other value leaves it out.
            If PI_ZaikoYou = 1 Then strSQL1 &= " HN.ZAIKO_YOUHI = 1 AND"

            ' The currency filter is added only when a non-blank currency code was passed.
            If PI_TukaCd <> "" Then strSQL1 &= " HN.TUKA_CD = '" & Replace(PI_TukaCd, "'", "''") & "' AND"

            strSQL1 &= " HN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' The dialog query omits the structure and expense filters built in the direct branch;
            ' those options travel to the dialog on gusrFK02_Hin instead.
            If PI_ShowDisp Then
                genmFK02_Mode = FK02Mode.Hin
                gblnFK02_Select = False

                gstrFK02_Sql = strSQL1

                ' The record was just initialized, so only one of the customer or supplier codes
                ' is set, with the customer code taking precedence.
                If PI_TokskCd <> "" Then
                    gusrFK02_Hin.TOKSK_CD = PI_TokskCd
                ElseIf PI_SirskCd <> "" Then
                    gusrFK02_Hin.SIRSK_CD = PI_SirskCd
                End If
                gusrFK02_Hin.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Hin.ZAIKO_YOUHI = PI_ZaikoYou
                gusrFK02_Hin.KOSEI_FL_CheckOn = PI_TaisyoCheckOn
                gusrFK02_Hin.KOSEI_FL_LockOn = PI_TaisyoLockOn
                gusrFK02_Hin.TUKA_CD = PI_TukaCd
                gusrFK02_Hin.SYOKEIHI_FL_CheckOn = PI_SyokeihiCheckOn
                gusrFK02_Hin.SYOKEIHI_FL_LockOn = PI_SyokeihiLockOn

                frm = New FRM_FK02_001
                frm.ShowDialog()

                frm.Dispose() : frm = Nothing

                If gblnFK02_Select = True Then
                    Return 0
                Else
                    Return 100
                End If

            Else
                Dim strTYPE As String

                ' Bits 1, 2 and 4 select the Nasi, KanseiHin and SetHin values of KOUSEI_FL,
                ' joined with OR. Example: 5 gives AND ( HN.KOUSEI_FL = Nasi OR HN.KOUSEI_FL =
                ' SetHin), appended after the company condition.
                If PI_TaisyoCheckOn <> 0 Then
                    strTYPE = ""
                    If (PI_TaisyoCheckOn And 1) > 0 Then strTYPE = " HN.KOUSEI_FL = " & FKDef.genmKouseiFl.Nasi
                    If (PI_TaisyoCheckOn And 2) > 0 Then
                        If strTYPE <> "" Then strTYPE = strTYPE & " OR "
                        strTYPE = strTYPE & " HN.KOUSEI_FL = " & FKDef.genmKouseiFl.KanseiHin
                    End If
                    If (PI_TaisyoCheckOn And 4) > 0 Then
                        If strTYPE <> "" Then strTYPE = strTYPE & " OR "
                        strTYPE = strTYPE & " HN.KOUSEI_FL = " & FKDef.genmKouseiFl.SetHin
                    End If
                    ' The parentheses keep the OR terms from binding with the earlier AND
                    ' conditions.
                    strSQL1 = strSQL1 & " AND (" & strTYPE & ") "
                End If

                Dim strSHI As String
                ' Bit 1 allows SYOKEIHI_FL = 0 and bit 2 allows SYOKEIHI_FL = 1; the value 3
                ' accepts both.
                If PI_SyokeihiCheckOn <> 0 Then
                    strSHI = ""
                    If (PI_SyokeihiCheckOn And 1) > 0 Then strSHI = " HN.SYOKEIHI_FL = 0 "
                    If (PI_SyokeihiCheckOn And 2) > 0 Then
                        If strSHI <> "" Then strSHI = strSHI & " OR "
                        strSHI = strSHI & " HN.SYOKEIHI_FL = 1 "
                    End If
                    strSQL1 = strSQL1 & " AND (" & strSHI & ") "
                End If

                ds = New DataSet
                rtn = FK01.gcnnMain.ExecuteAdapter(strSQL1, ds, "")

                If rtn = Com01Def.Com01Err.Ok Then
                    ' SetHinRec fills the shared product record from the first result row.
                    SetHinRec(ds.Tables(0).Rows(0), gusrFK02_Hin)

                    ds.Dispose() : ds = Nothing
                    Return 0

                ElseIf rtn = Com01Def.Com01Err.Inv Then
                    errFlg = 15

                Else
                    errMessage = "商品マスタの読み込みに失敗しました。"

                End If
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)

            errMessage = ex.Message & vbCrLf & vbCrLf _
                       & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                       & objStackFrame.GetMethod.Name

        Finally
            ' Runs on every exit, including dialog returns and exceptions, so the print-name
            ' selection applies to one call only.
            gusrFK02_HinCdTop = ""
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutSirskCd = ""

            If Not frm Is Nothing Then
                Try
                    frm.Dispose()
                Catch exCRDispose As Exception

                End Try
            End If

            If Not ds Is Nothing Then
                Try
                    ds.Dispose()
                Catch exDSDispose As Exception

                End Try
            End If

            If errMessage <> "" Then
                MessageBox.Show( _
                    errMessage, _
                    C_MODULE_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
        End Try

        Return errFlg
    End Function

#End Region

End Module
