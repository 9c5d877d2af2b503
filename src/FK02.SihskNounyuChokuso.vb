' Looks up one row of the supplier, delivery-destination or direct-shipment master for the company
' in FK01.gstrKaiCd and copies it into this module's shared records, either directly by code or
' through the FRM_FK02_001 selection dialog. Each search function builds one SQL string. With
' PI_ShowDisp False it runs as a full SELECT through FK01.gcnnMain.ExecuteAdapter and the first
' row is copied field by field, using SetSirskRec for suppliers. With PI_ShowDisp True the string,
' still without its leading SELECT, goes into gstrFK02_Sql with genmFK02_Mode and key values in
' the shared record, and the outcome is read from gblnFK02_Select after the modal dialog closes.
' Every function clears its ...CdTop global in Finally, shows any error text in a message box, and
' returns 0, 100, 15 or -255.
Option Strict Off
Option Explicit On

Partial Public Module FK02

    ''' <summary>
    ''' 機能：  仕入先マスタから読込する
    '''           
    ''' 戻り値：  0    - 正常
    '''           100  - 該当データなし
    '''　　　　　 15   - 排他エラー
    '''           -1   - 異常終了
    ''' 機能説明：<p>仕入先マスタに該当データがあるかチェックを行い</p>
    '''           <p>                 あればデータを取り込み、なければエラー</p>
    ''' </summary>
    ''' <param name="PI_SihskCd">(入力)仕入先CD</param>
    ''' <param name="PI_ShowDisp">(入力)画面表示するかどうか</param>
    ''' <param name="PI_SiyoKbnCond">(入力)仕入先の使用区分。 </param>
    ''' <returns>0:正常、100:該当データなし、&lt;0:エラー</returns>
    Public Function FK02_Search_Sihsk(ByVal PI_SihskCd As String,
                               ByVal PI_ShowDisp As Boolean,
                               Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02.FK02Siyokbn.SiyoAll,
                               Optional ByVal PI_JigyouCd As String = "",
                               Optional ByVal PI_GaikokuCheckOn As Integer = 0,
                               Optional ByVal PI_GaikokuLockOn As Integer = 0) As Integer

        Dim wenmRtn As Com01Def.Com01Err
        Dim wstrSQL As String     'SQL文
        Dim wdstSIHSK As DataSet = Nothing
        Dim wfrmFK02_001 As FRM_FK02_001 = Nothing
        ' -255 is the result whenever no branch sets a code: a failed read other than
        ' Com01Err.Inv, or any exception caught below.
        Dim wintRtn As Integer = -255
        Dim wstrERRMsg As String = ""

        Try
            'ｷｰ情報の設定
            genmFK02_Mode = FK02Mode.Sihsk

            ' Only the trimmed key is put into the SQL literal, so " 123 " and "123" find the same
            ' supplier.
            PI_SihskCd = Trim(PI_SihskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The caller-set top value is trimmed here and then cleared in Finally, so whatever
            ' was set before the call applies to this one search only.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            '仕入先パラメータの取り込み
            gusrFK02_Sihsk.Initialize()

            'ＳＱＬ文の作成：仕入先マスタを読む為
            wstrSQL = ""
            ' In dialog mode the SELECT and SK.* are left off, so the text in gstrFK02_Sql begins
            ' at the IsNull column. It becomes a full statement only once a SELECT and a column
            ' list ending in a comma are put in front of it.
            If PI_ShowDisp = False Then
                wstrSQL &= "SELECT SK.*, "
            End If
            ' IsNull turns a missing offset customer into '', so SetSirskRec's CStr on
            ' SOUSAI_TOKSK_RM never sees DBNull from this join.
            wstrSQL &= " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "
            wstrSQL &= "FROM"
            wstrSQL &= " M42_SIRSK AS SK "
            wstrSQL &= " LEFT JOIN M32_TOKSK AS TK ON "
            ' Doubling each single quote keeps the value inside its quoted literal, e.g. a code
            ' O'K is sent as 'O''K' and still matches.
            wstrSQL &= " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            wstrSQL &= "WHERE"
            ' Every condition added between here and the company condition ends in " AND". The
            ' company condition is always appended last and closes the chain, so every filter
            ' combination yields a valid WHERE clause.
            wstrSQL &= " SK.OYA_FL = " & FKDef.genmOyaFl.Oya & " AND"
            ' The code filter is used only for a direct read. The dialog query lists every parent
            ' supplier of the company that passes the usage filter.
            If PI_ShowDisp = False Then
                wstrSQL &= " SK.SIRSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND"
            End If

            ' SiyoAll adds no condition. SiyoOnTeisi accepts two usage values. Example, direct
            ' read of " 123 " with SiyoOn: WHERE SK.OYA_FL = <Oya> AND SK.SIRSK_CD = '123' AND
            ' SK.SIYO_KBN = 1 AND SK.KAISYA_CD = '<company>'.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                wstrSQL &= " SK.SIYO_KBN = 1" & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                wstrSQL &= " SK.SIYO_KBN = 0" & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                wstrSQL &= " (SK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " OR SK.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoTeisi & ") AND"
            End If

            wstrSQL &= " SK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'UPGRADE_WARNING: オブジェクト wfrmFK02_001 の有効期間終了を解放する方法については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
            If PI_ShowDisp = True Then
                ' The select flag is reset before the dialog opens, so a value left over from an
                ' earlier search cannot be mistaken for a pick in this one.
                gblnFK02_Select = False
                gstrFK02_Sql = wstrSQL
                gusrFK02_Sihsk.JIGYOU_CD = PI_JigyouCd
                ' In dialog mode the foreign-flag bits are not added to the SQL. They are only
                ' passed on in the shared record, together with the lock setting.
                gusrFK02_Sihsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn       '外国人チェックON条件(0:OFF 2bit目:ON 1bit目:OFF)
                gusrFK02_Sihsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn         '外国人チェックロック
                ' ShowDialog blocks until the form closes, so the shared SQL, mode and record
                ' fields set above must all be in place before this line.
                wfrmFK02_001 = New FRM_FK02_001
                Call wfrmFK02_001.ShowDialog()
                Call wfrmFK02_001.Dispose()
                wfrmFK02_001 = Nothing
                ' Only a True flag after the dialog counts as a selection. Closing without one
                ' returns 100.
                If gblnFK02_Select = True Then
                    wintRtn = 0
                Else
                    wintRtn = 100
                End If
            Else
                Dim wstrGaikokuFl As String
                ' Bit value 2 selects rows whose flag is Ari and bit value 1 selects rows whose
                ' flag is Nashi. A value of 3 adds " AND ( SK.GAIKOKU_FL = <Ari> OR  SK.GAIKOKU_FL
                ' = <Nashi>) ".
                If PI_GaikokuCheckOn <> 0 Then
                    wstrGaikokuFl = ""
                    If (PI_GaikokuCheckOn And 2) > 0 Then
                        wstrGaikokuFl = " SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Ari
                    End If
                    If (PI_GaikokuCheckOn And 1) > 0 Then
                        If wstrGaikokuFl <> "" Then wstrGaikokuFl &= " OR "
                        wstrGaikokuFl &= " SK.GAIKOKU_FL = " & Com01Def.Com01Def_gaikokuFlag.Nashi
                    End If
                    ' The foreign-flag group is appended after the company condition, which ends
                    ' without " AND", so it must start with its own AND and be parenthesised to
                    ' keep the OR inside it.
                    wstrSQL &= " AND (" & wstrGaikokuFl & ") "
                End If

                wdstSIHSK = New DataSet

                'SQL文の発行(仕入先マスタをロック無し）
                wenmRtn = FK01.gcnnMain.ExecuteAdapter(wstrSQL, wdstSIHSK, "")

                ' Inv returns 15 with no message. Any other failure leaves -255 and sets text that
                ' Finally shows. In both cases Exit Try skips the row copy.
                If wenmRtn <> Com01Def.Com01Err.Ok Then
                    If wenmRtn = Com01Def.Com01Err.Inv Then
                        'DBにデータがいない仕入先
                        wintRtn = 15
                    Else
                        wstrERRMsg = "仕入先マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only the first row is used. If the table comes back empty, Rows(0) throws, the
                ' Catch builds a message, and the function returns -255.
                Dim wdrwSIHSK As System.Data.DataRow = wdstSIHSK.Tables(0).Rows(0)
                ' genmFK02_Mode was set to Sihsk at the top of this function, and SetSirskRec
                ' picks its payee-field source by that mode.
                Call SetSirskRec(wdrwSIHSK, genmFK02_Mode, gusrFK02_Sihsk)        '仕入先パラメータの取り込み
                wdstSIHSK.Dispose()
                wdstSIHSK = Nothing
                wintRtn = 0
            End If


        Catch ex As Exception
            ' A StackTrace created inside this method has this method as frame 0. The message
            ' therefore names the declaring type and this function after the exception text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrERRMsg = ex.Message & vbCrLf & vbCrLf &
                                st.GetMethod().ReflectedType.ToString() & vbCrLf &
                                st.GetMethod().Name


        Finally
            ' Runs on every path, including Exit Try and exceptions, so the top value never
            ' carries over into a later search.
            gusrFK02_SirskCdTop = ""

            Try
                ' The form is normally disposed and set to Nothing right after ShowDialog. It is
                ' still set here only when an exception is raised between its creation and that
                ' reset.
                If Not (wfrmFK02_001 Is Nothing) Then wfrmFK02_001.Dispose()
            Catch ex As Exception

            End Try

            Try
                ' On the success path the DataSet was already disposed and set to Nothing. This
                ' disposes it on the Exit Try and exception paths.
                If Not (wdstSIHSK Is Nothing) Then wdstSIHSK.Dispose()
            Catch ex As Exception

            End Try

            ' The message box is shown from Finally, so both read failures and caught exceptions
            ' reach the user before the code is returned.
            If wstrERRMsg <> "" Then
                MessageBox.Show(wstrERRMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn

    End Function
    ''' <summary>
    ''' 機能：  仕入先ﾏｽﾀの内容をパラメータに書き込む
    '''           
    ''' 機能説明：<p>　該当の仕入先レコードを読み、パラメータレコードに書き込む</p>
    ''' </summary>
    ''' <param name="PI_dtRow">(入力)検索結果レコード</param>
    ''' <param name="PI_Mode">(入力)操作モード</param>
    Public Sub SetSirskRec(ByRef PI_dtRow As System.Data.DataRow, ByVal PI_Mode As FK02Mode, ByRef PO_SirskRec As gtypSirsk_Rec)
        '2005-05-11 1行ずつTRIM処理追加
        PO_SirskRec.Initialize()
        '仕入先ｺｰﾄﾞ
        PO_SirskRec.SIRSK_CD = CStr(PI_dtRow("SIRSK_CD")).Trim
        '仕入先名1
        PO_SirskRec.SIRSK_NM1 = CStr(PI_dtRow("SIRSK_NM1")).Trim
        '仕入先名2
        PO_SirskRec.SIRSK_NM2 = CStr(PI_dtRow("SIRSK_NM2")).Trim
        '仕入先略称
        PO_SirskRec.SIRSK_RM = CStr(PI_dtRow("SIRSK_RM")).Trim

        '事業所ｺｰﾄﾞ
        PO_SirskRec.JIGYOU_CD = CStr(PI_dtRow("JIGYOU_CD")).Trim
        '営業担当者コード
        PO_SirskRec.EIG_TNT_CD = CStr(PI_dtRow("EIG_TNT_CD")).Trim
        '仕入先種別
        PO_SirskRec.SIRSK_SYUBETU = CStr(PI_dtRow("SIRSK_SYUBETU")).Trim
        '請求書請求先ｺｰﾄﾞ
        If PI_Mode = FK02Mode.Sirsk Then
            ' With the Sirsk mode the payee code and names come from the row's own SIHSK columns,
            ' so that mode needs a query that returns them.
            PO_SirskRec.SIHSK_CD = CStr(PI_dtRow("SIHSK_CD")).Trim
            PO_SirskRec.SIHSK_NM1 = CStr(PI_dtRow("SIHSK_NM1")).Trim
            PO_SirskRec.SIHSK_NM2 = CStr(PI_dtRow("SIHSK_NM2")).Trim
            PO_SirskRec.SIHSK_RM = CStr(PI_dtRow("SIHSK_RM")).Trim
        Else
            ' With any other mode, including the Sihsk mode that FK02_Search_Sihsk passes, the
            ' payee fields repeat the supplier's own code and names from the same row.
            PO_SirskRec.SIHSK_CD = CStr(PI_dtRow("SIRSK_CD")).Trim
            PO_SirskRec.SIHSK_NM1 = CStr(PI_dtRow("SIRSK_NM1")).Trim
            PO_SirskRec.SIHSK_NM2 = CStr(PI_dtRow("SIRSK_NM2")).Trim
            PO_SirskRec.SIHSK_RM = CStr(PI_dtRow("SIRSK_RM")).Trim
        End If

        '集計形態
        PO_SirskRec.SIME_TYPE = PI_dtRow("SIME_TYPE")
        '標準回収方法
        PO_SirskRec.KAISYU_CD_TUDO = CStr(PI_dtRow("KAISYU_CD_TUDO")).Trim
        '締年月日 1
        PO_SirskRec.SIME_YMD1 = PI_dtRow("SIME_YMD1")
        '回収方法 1
        PO_SirskRec.KAISYU_CD1 = CStr(PI_dtRow("KAISYU_CD1")).Trim
        '締年月日 2
        PO_SirskRec.SIME_YMD2 = PI_dtRow("SIME_YMD2")
        '回収方法 2
        PO_SirskRec.KAISYU_CD2 = CStr(PI_dtRow("KAISYU_CD2")).Trim
        '締年月日 3
        PO_SirskRec.SIME_YMD3 = PI_dtRow("SIME_YMD3")
        '回収方法 3
        PO_SirskRec.KAISYU_CD3 = CStr(PI_dtRow("KAISYU_CD3")).Trim

        '精算表表示条件
        PO_SirskRec.YAYOI_HJO = CStr(PI_dtRow("YAYOI_HJO")).Trim
        '部門別精算表表示条件
        PO_SirskRec.BUGYO_TORISK = CStr(PI_dtRow("BUGYO_TORISK")).Trim
        '部門別精算表表示条件()
        PO_SirskRec.BUGYO_HJO = CStr(PI_dtRow("BUGYO_HJO")).Trim
        '代陣表表示条件
        PO_SirskRec.DAIJIN_HJO = CStr(PI_dtRow("DAIJIN_HJO")).Trim

        '相殺取引先ｺｰﾄﾞ
        PO_SirskRec.SOUSAI_TOKSK_CD = CStr(PI_dtRow("SOUSAI_TOKSK_CD")).Trim
        '相殺取引先略称(MDL02)
        PO_SirskRec.SOUSAI_TOKSK_RM = CStr(PI_dtRow("SOUSAI_TOKSK_RM")).Trim

        '消費税処理区分
        PO_SirskRec.TAX_PROC_FL = PI_dtRow("TAX_PROC_FL")
        '消費税計算区分
        PO_SirskRec.TAX_HSU_FL = PI_dtRow("TAX_HSU_FL")

        '手形ｻｲﾄ
        PO_SirskRec.TEGATA_SITE = PI_dtRow("TEGATA_SITE")
        '口座ｺｰﾄﾞ
        PO_SirskRec.KOZA_CD = CStr(PI_dtRow("KOZA_CD")).Trim

        '手数料区分
        PO_SirskRec.TESUURYO_FL = PI_dtRow("TESUURYO_FL")

        'ﾌｧｰﾑﾊﾞﾝｷﾝｸﾞ利用区分
        PO_SirskRec.FB_FL = PI_dtRow("FB_FL")
        '銀行名ｺｰﾄﾞ
        PO_SirskRec.FB_BANK_CD = PI_dtRow("FB_BANK_CD")
        '銀行名
        PO_SirskRec.FB_BANK_NM = PI_dtRow("FB_BANK_NM")
        '銀行名ｶﾅ
        PO_SirskRec.FB_BANK_KN = PI_dtRow("FB_BANK_KN")
        '支店名ｺｰﾄﾞ
        PO_SirskRec.FB_SITEN_CD = PI_dtRow("FB_SITEN_CD")
        '支店名
        PO_SirskRec.FB_SITEN_NM = PI_dtRow("FB_SITEN_NM")
        '支店名ｶﾅ
        PO_SirskRec.FB_SITEN_KN = PI_dtRow("FB_SITEN_KN")
        '口座No
        PO_SirskRec.FB_KOZA_NO = PI_dtRow("FB_KOZA_NO")
        '口座種類
        PO_SirskRec.FB_KOZA_SYU = PI_dtRow("FB_KOZA_SYU")
        '口座名ｶﾅ
        PO_SirskRec.FB_KOZA_KN = PI_dtRow("FB_KOZA_KN")
        'ﾌｧｰﾑｶｶｸﾁｭｳ
        PO_SirskRec.FB_TAKO_FL = PI_dtRow("FB_TAKO_FL")

        'FB手数料区分
        PO_SirskRec.FB_TESURYO_FL = PI_dtRow("FB_TESURYO_FL")

        '手数料
        PO_SirskRec.FB_TESURYO = PI_dtRow("FB_TESURYO")
        '振込方法
        PO_SirskRec.FB_FURI_HOU_FL = PI_dtRow("FB_FURI_HOU_FL")

        '使用区分
        PO_SirskRec.SIYO_KBN = PI_dtRow("SIYO_KBN")

    End Sub

    ''' <summary>
    ''' 機能：  納入先マスタから読込する
    '''           
    ''' 戻り値：  0    - 正常
    '''           100  - 該当データなし
    '''　　　　　 15   - 排他エラー
    '''           -1   - 異常終了
    ''' 機能説明：<p>納入先マスタに該当データがあるかチェックを行い</p>
    '''           <p> あればデータを取り込み、なければエラー</p>
    ''' </summary>
    ''' <param name="PI_TokskCd">(入力)取引先CD</param>
    ''' <param name="PI_NounyuCd">(入力)納入先CD</param>
    ''' <param name="PI_ShowDisp">(入力)画面表示するかどうか</param>
    ''' <param name="PI_SiyoKbnCond">(入力)納入先の使用区分。 </param>
    ''' <returns>0:正常、100:該当データなし、&lt;0:エラー</returns>
    Public Function FK02_Search_Nounyusaki(ByVal PI_TokskCd As String,
                                            ByVal PI_NounyuCd As String,
                                            ByVal PI_ShowDisp As Boolean,
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02.FK02Siyokbn.SiyoAll,
                                            Optional ByVal PI_JigyouCd As String = "") As Integer

        Dim wenmRtn As Com01Def.Com01Err
        Dim wstrSQL As String     'SQL文
        Dim wdstNOUNYUSAKI As DataSet = Nothing
        Dim wfrmFK02_001 As FRM_FK02_001 = Nothing
        ' Same return scheme as the supplier search: 0, 100 when the dialog closes without a pick,
        ' 15 on Inv, otherwise -255.
        Dim wintRtn As Integer = -255
        Dim wstrERRMsg As String = ""

        Try
            'ｷｰ情報の設定
            PI_TokskCd = Trim(PI_TokskCd)
            PI_NounyuCd = Trim(PI_NounyuCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Trimmed here and cleared in Finally, so a top value set by the caller lasts for one
            ' call.
            gusrFK02_NounyuCdTop = Trim(gusrFK02_NounyuCdTop)

            '納入先パラメータの取り込み
            gusrFK02_Nounyu.Initialize()

            'ＳＱＬ文の作成：納入先マスタを読む為
            wstrSQL = ""
            ' In dialog mode only the SELECT keyword is dropped. The column list below is kept, so
            ' the fragment in gstrFK02_Sql needs a leading SELECT.
            If PI_ShowDisp = False Then
                wstrSQL &= "SELECT"
            End If
            wstrSQL &= " NN.TOKSK_CD,"
            wstrSQL &= " NN.NOUNYU_CD,"
            wstrSQL &= " NN.NOUNYU_KM,"
            wstrSQL &= " NN.NOUNYU_NM1,"
            wstrSQL &= " NN.NOUNYU_NM2,"
            wstrSQL &= " NN.NOUNYU_RM,"
            wstrSQL &= " NN.POST_NO,"
            wstrSQL &= " NN.ADR1,"
            wstrSQL &= " NN.ADR2,"
            wstrSQL &= " NN.ADR3,"
            wstrSQL &= " NN.ADR4,"
            wstrSQL &= " NN.TELNO,"
            wstrSQL &= " NN.FAXNO,"
            wstrSQL &= " NN.JIGYOU_CD, "
            wstrSQL &= " NN.GOTANTOU, "
            wstrSQL &= " NN.SIYO_KBN, "
            wstrSQL &= " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM "
            wstrSQL &= "FROM"
            wstrSQL &= " M33_NOUNYUSAKI AS NN "
            wstrSQL &= "LEFT JOIN M32_TOKSK AS TK ON "
            ' The join matches on both customer code and company, so a customer short name is
            ' taken only from the same company. IsNull gives '' when there is none.
            wstrSQL &= " NN.TOKSK_CD = TK.TOKSK_CD AND NN.KAISYA_CD = TK.KAISYA_CD "
            wstrSQL &= "WHERE"
            ' A direct read filters on the delivery code and company only. PI_TokskCd is not part
            ' of the WHERE and is passed on only in dialog mode.
            If PI_ShowDisp = False Then
                wstrSQL &= " NN.NOUNYU_CD = '" & Replace(PI_NounyuCd, "'", "''") & "' AND"

            End If

            ' Only SiyoOn and SiyoOff add a filter here. Any other condition value, including
            ' SiyoAll and SiyoOnTeisi, leaves usage unfiltered.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                wstrSQL &= " NN.SIYO_KBN = 1" & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                wstrSQL &= " NN.SIYO_KBN = 0" & " AND"
            End If

            ' The company condition is always last and closes the trailing " AND" of any condition
            ' added above.
            wstrSQL &= " NN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'UPGRADE_WARNING: オブジェクト wfrmFK02_001 の有効期間終了を解放する方法については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
            If PI_ShowDisp = True Then
                ' Unlike the supplier search, the mode is set only when the dialog is shown. A
                ' direct read leaves genmFK02_Mode as it was.
                genmFK02_Mode = FK02Mode.Nounyu
                gblnFK02_Select = False
                gstrFK02_Sql = wstrSQL
                ' The record was initialised above, so in dialog mode only the customer and office
                ' codes are filled in when the form opens.
                gusrFK02_Nounyu.TOKSK_CD = PI_TokskCd
                gusrFK02_Nounyu.JIGYOU_CD = PI_JigyouCd
                wfrmFK02_001 = New FRM_FK02_001
                Call wfrmFK02_001.ShowDialog()
                Call wfrmFK02_001.Dispose()
                wfrmFK02_001 = Nothing
                ' The result depends only on gblnFK02_Select after the modal dialog closes: True
                ' gives 0, anything else gives 100.
                If gblnFK02_Select = True Then
                    wintRtn = 0
                Else
                    wintRtn = 100
                End If
            Else
                wdstNOUNYUSAKI = New DataSet

                'SQL文の発行(納入先マスタをロック無し）
                wenmRtn = FK01.gcnnMain.ExecuteAdapter(wstrSQL, wdstNOUNYUSAKI, "")

                ' Inv gives 15 silently. Other failures leave -255 with a message shown in
                ' Finally. Exit Try jumps past the copy below.
                If wenmRtn <> Com01Def.Com01Err.Ok Then
                    If wenmRtn = Com01Def.Com01Err.Inv Then
                        'DBにデータがいない納入先
                        wintRtn = 15
                    Else
                        wstrERRMsg = "納入先マスタの読み込みに失敗しました。"
                    End If
                    ' Every field below is read from Rows(0). An empty table throws there and ends
                    ' in the Catch with -255.
                    Exit Try
                End If
                '納入先
                '2005-05-11 TRIM処理追加
                With gusrFK02_Nounyu
                    '取引先コード
                    .TOKSK_CD = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("TOKSK_CD")).Trim
                    '納入先ｺｰﾄﾞ
                    .NOUNYU_CD = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("NOUNYU_CD")).Trim
                    '納入先名1
                    .NOUNYU_NM1 = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("NOUNYU_NM1")).Trim
                    '納入先名2
                    .NOUNYU_NM2 = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("NOUNYU_NM2")).Trim
                    '納入先略称
                    .NOUNYU_RM = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("NOUNYU_RM")).Trim
                    '郵便番号
                    .POST_NO = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("POST_NO")).Trim
                    'FAX番号
                    .FAXNO = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("FAXNO")).Trim
                    '住所1
                    .ADR1 = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("ADR1")).Trim
                    '住所2
                    .ADR2 = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("ADR2")).Trim
                    '住所3
                    .ADR3 = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("ADR3")).Trim
                    '住所4
                    .ADR4 = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("ADR4")).Trim
                    'TEL番号
                    .TELNO = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("TELNO")).Trim
                    '事業所コード
                    .JIGYOU_CD = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim
                    '御担当者
                    .GOTANTOU = CStr(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("GOTANTOU")).Trim
                    '使用区分
                    .SIYO_KBN = CType(wdstNOUNYUSAKI.Tables(0).Rows(0).Item("SIYO_KBN"), FKDef.genmSiyoKbn)
                End With
                ' SIYO_KBN is converted to the genmSiyoKbn enum, while the other fields are
                ' trimmed strings. Disposing here and clearing the variable stops Finally from
                ' disposing the DataSet twice.
                wdstNOUNYUSAKI.Dispose()
                wdstNOUNYUSAKI = Nothing
                wintRtn = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a trace built here is this method, so the message ends with its type and
            ' method name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrERRMsg = ex.Message & vbCrLf & vbCrLf &
                                st.GetMethod().ReflectedType.ToString() & vbCrLf &
                                st.GetMethod().Name


        Finally
            ' Cleared on every exit path so the top value is not reused by the next delivery
            ' search.
            gusrFK02_NounyuCdTop = ""

            Try
                ' Non-null only when an exception interrupts the dialog branch before the form is
                ' set to Nothing.
                If Not (wfrmFK02_001 Is Nothing) Then wfrmFK02_001.Dispose()
            Catch ex As Exception

            End Try

            Try
                If Not (wdstNOUNYUSAKI Is Nothing) Then wdstNOUNYUSAKI.Dispose()
            Catch ex As Exception

            End Try

            ' Messages from both the failed read and the Catch are shown here, after cleanup and
            ' before returning.
            If wstrERRMsg <> "" Then
                MessageBox.Show(wstrERRMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn

    End Function

    ''' <summary>
    ''' 機能：  直送先マスタから読込する
    '''           
    ''' 戻り値：  0    - 正常
    '''           100  - 該当データなし
    '''　　　　　 15   - 排他エラー
    '''           -1   - 異常終了
    ''' 機能説明：<p>直送先マスタに該当データがあるかチェックを行い</p>
    '''           <p>　　　　　　　　　　　　　　　　          　　あればデータを取り込み、なければエラー</p>
    ''' </summary>
    ''' <param name="PI_SirskCd">(入力)仕入先CD</param>
    ''' <param name="PI_ChokusoCd">(入力)直送先CD</param>
    ''' <param name="PI_ShowDisp">(入力)画面表示するかどうか</param>
    ''' <param name="PI_SiyoKbnCond">(入力)直送先の使用区分。 </param>
    ''' <returns>0:正常、100:該当データなし、&lt;0:エラー</returns>
    Public Function FK02_Search_Chokuso(ByVal PI_SirskCd As String,
                                        ByVal PI_ChokusoCd As String,
                                        ByVal PI_ShowDisp As Boolean,
                                        Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02.FK02Siyokbn.SiyoAll,
                                        Optional ByVal PI_JigyouCd As String = "") As Integer

        Dim wenmRtn As Com01Def.Com01Err
        Dim wstrSQL As String     'SQL文
        Dim wdstCHOKUSOSAKI As DataSet = Nothing
        Dim wfrmFK02_001 As FRM_FK02_001 = Nothing
        ' Same result scheme as the other two searches, with -255 for any unhandled failure.
        Dim wintRtn As Integer = -255
        Dim wstrERRMsg As String = ""

        Try
            'ｷｰ情報の設定
            PI_SirskCd = Trim(PI_SirskCd)
            PI_ChokusoCd = Trim(PI_ChokusoCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The top value is trimmed for this call and reset to "" in Finally.
            gusrFK02_ChokusoCdTop = Trim(gusrFK02_ChokusoCdTop)

            '直送先パラメータの取り込み
            gusrFK02_Chokuso.Initialize()

            'ＳＱＬ文の作成：直送先マスタを読む為
            wstrSQL = ""
            ' Dialog mode omits only SELECT, so gstrFK02_Sql holds the column list onward.
            If PI_ShowDisp = False Then
                wstrSQL &= "SELECT"
            End If
            wstrSQL &= " CS.SIRSK_CD,"
            wstrSQL &= " CS.CHOKUSO_CD,"
            wstrSQL &= " CS.CHOKUSO_KM,"
            wstrSQL &= " CS.CHOKUSO_NM1,"
            wstrSQL &= " CS.CHOKUSO_NM2,"
            wstrSQL &= " CS.CHOKUSO_RM,"
            wstrSQL &= " CS.POST_NO,"
            wstrSQL &= " CS.ADR1,"
            wstrSQL &= " CS.ADR2,"
            wstrSQL &= " CS.ADR3,"
            wstrSQL &= " CS.ADR4,"
            wstrSQL &= " CS.TELNO,"
            wstrSQL &= " CS.FAXNO,"
            wstrSQL &= " CS.JIGYOU_CD, "
            wstrSQL &= " CS.SIYO_KBN, "
            ' The supplier short name comes from a left join on supplier code and company. IsNull
            ' gives '' when no supplier matches.
            wstrSQL &= " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM "
            wstrSQL &= "FROM"
            wstrSQL &= " M34_CHOKUSOSAKI AS CS "
            wstrSQL &= "LEFT JOIN M42_SIRSK AS SK ON "
            wstrSQL &= " CS.SIRSK_CD = SK.SIRSK_CD AND CS.KAISYA_CD = SK.KAISYA_CD "
            wstrSQL &= "WHERE"
            ' A direct read matches on the shipment code and company only. PI_SirskCd is used only
            ' to fill the shared record for the dialog.
            If PI_ShowDisp = False Then
                wstrSQL &= " CS.CHOKUSO_CD = '" & Replace(PI_ChokusoCd, "'", "''") & "' AND"
            End If

            ' SiyoAll and SiyoOnTeisi add no usage filter here. Only SiyoOn (1) and SiyoOff (0)
            ' do.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                wstrSQL &= " CS.SIYO_KBN = 1" & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                wstrSQL &= " CS.SIYO_KBN = 0" & " AND"
            End If

            ' Always the final condition, closing the " AND" left by any filter above.
            wstrSQL &= " CS.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'UPGRADE_WARNING: オブジェクト wfrmFK02_001 の有効期間終了を解放する方法については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
            If PI_ShowDisp = True Then
                ' The mode and the select flag must both be set before ShowDialog, as in the other
                ' two searches.
                genmFK02_Mode = FK02Mode.Chokuso
                gblnFK02_Select = False
                gstrFK02_Sql = wstrSQL
                gusrFK02_Chokuso.SIRSK_CD = PI_SirskCd
                gusrFK02_Chokuso.JIGYOU_CD = PI_JigyouCd
                wfrmFK02_001 = New FRM_FK02_001
                Call wfrmFK02_001.ShowDialog()
                Call wfrmFK02_001.Dispose()
                wfrmFK02_001 = Nothing
                ' True after the dialog closes means a row was picked (0). Otherwise 100 is
                ' returned.
                If gblnFK02_Select = True Then
                    wintRtn = 0
                Else
                    wintRtn = 100
                End If
            Else
                wdstCHOKUSOSAKI = New DataSet

                'SQL文の発行(直送先マスタをロック無し）
                wenmRtn = FK01.gcnnMain.ExecuteAdapter(wstrSQL, wdstCHOKUSOSAKI, "")

                ' Inv returns 15 without a message. Other failures keep -255 and show the text
                ' below from Finally.
                If wenmRtn <> Com01Def.Com01Err.Ok Then
                    If wenmRtn = Com01Def.Com01Err.Inv Then
                        'DBにデータがいない直送先
                        wintRtn = 15
                    Else
                        wstrERRMsg = "直送先マスタの読み込みに失敗しました。"
                    End If
                    ' Exit Try goes straight to Finally, skipping the Rows(0) copy. An empty
                    ' result table would instead throw at that copy.
                    Exit Try
                End If
                '直送先
                '2005-05-11 TRIM処理追加
                With gusrFK02_Chokuso
                    '仕入先コード
                    .SIRSK_CD = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("SIRSK_CD")).Trim
                    '直送先ｺｰﾄﾞ
                    .CHOKUSO_CD = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("CHOKUSO_CD")).Trim
                    '直送先名1
                    .CHOKUSO_NM1 = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("CHOKUSO_NM1")).Trim
                    '直送先名2
                    .CHOKUSO_NM2 = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("CHOKUSO_NM2")).Trim
                    '直送先略称
                    .CHOKUSO_RM = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("CHOKUSO_RM")).Trim
                    '郵便番号
                    .POST_NO = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("POST_NO")).Trim
                    '住所1
                    .ADR1 = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("ADR1")).Trim
                    '住所2
                    .ADR2 = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("ADR2")).Trim
                    '住所3
                    .ADR3 = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("ADR3")).Trim
                    '住所4
                    .ADR4 = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("ADR4")).Trim
                    'TEL番号
                    .TELNO = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("TELNO")).Trim
                    'FAX番号
                    .FAXNO = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("FAXNO")).Trim
                    '事業所コード
                    .JIGYOU_CD = CStr(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim
                    '使用区分
                    .SIYO_KBN = CType(wdstCHOKUSOSAKI.Tables(0).Rows(0).Item("SIYO_KBN"), FKDef.genmSiyoKbn)
                End With
                ' Cleared after disposal so Finally's disposal runs only on error paths.
                wdstCHOKUSOSAKI.Dispose()
                wdstCHOKUSOSAKI = Nothing
                wintRtn = 0
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrERRMsg = ex.Message & vbCrLf & vbCrLf &
                                st.GetMethod().ReflectedType.ToString() & vbCrLf &
                                st.GetMethod().Name


        Finally
            ' Runs on all exits, so the shipment top value is used for one search only.
            gusrFK02_ChokusoCdTop = ""

            Try
                If Not (wfrmFK02_001 Is Nothing) Then wfrmFK02_001.Dispose()
            Catch ex As Exception

            End Try

            Try
                ' Disposes the DataSet left over from an Exit Try or exception path.
                If Not (wdstCHOKUSOSAKI Is Nothing) Then wdstCHOKUSOSAKI.Dispose()
            Catch ex As Exception

            End Try

            ' Any read-failure or exception text is shown once, here, before the code is returned.
            If wstrERRMsg <> "" Then
                MessageBox.Show(wstrERRMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn

    End Function

End Module
