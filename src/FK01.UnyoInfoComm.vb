' Loads the company's operation settings into module-level globals that the rest of the program
' reads. The function first resets every global to a built-in default. It then reads key/value
' rows from the C15_UNYO table for the current company code. Each row whose key is recognised
' overwrites the matching global, so any key missing from the table keeps its default. The
' decimal-digit keys also rebuild the number format strings and copy themselves into the calc and
' item-master variants. The result is 0 on success and -255 on any failure, with the reason placed
' in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports LornefenCmD

Partial Public Module FK01

    ''' <summary>
    ''' The result starts at -255 and only the Return on success changes it. Every failure path ends
    ''' with -255 and a message in PO_ErrMsg: a read error, no data, or an exception. Because the
    ''' defaults are written before the query, a failed call still leaves the globals reset. If an
    ''' exception occurs partway through the row loop, earlier rows are already applied and later
    ''' ones are not.
    ''' </summary>
    Public Function FK01_GetUnyoInfoComm(ByRef PO_ErrMsg As String) As Integer

        'メソッド名        :FK01_GetUnyoInfoComm
        'メソッド機能      :運用設定情報の取得（Comm）
        'メソッド説明      :
        'パラメータ
        ' I_
        ' O_PO_ErrMsg         :エラーメッセージ
        ' IO_
        ' B_

        '返り値            :0:Normal(処理成功)
        '                   :-255:Warning(処理失敗)

        Dim strSQL As String
        ' Status code returned by ExecuteAdapter. A negative value means the read failed, and
        ' Com01Err.Inv means no data; any other value lets the rows be processed.
        Dim rtnDs As Com01Def.Com01Err
        ' Starts as Nothing so the Finally block can tell whether a DataSet was ever created
        ' before disposing it.
        Dim DsUnyoSet As DataSet = Nothing
        Dim i As Integer
        Dim strVal As String

        ' Pre-setting the failure value means the GoTo exits and the Catch block need no explicit
        ' return. Only the Return statement after the row loop yields 0.
        FK01_GetUnyoInfoComm = -255
        Try
            ' Cleared first so a successful call always hands back an empty message, even if the
            ' caller passed in old text.
            PO_ErrMsg = ""
            '--------------- 運用設定 大域変数セット ----

            gunyKAISI_YMD = ""                       ' 年度開始年月日
            ' Every global is reset here on each call, before the query runs. A key deleted from
            ' the table therefore falls back to this default on the next load, instead of keeping
            ' the value from an earlier load.
            gunyKESSAN_MD = ""                       ' 決算月/日
            gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou                   ' 消費税算出(0:行計算／1:伝票計算)
            gunyZEI_KEISAN = genmZeiKeisan.Ikkatu                     ' 消費税計算方法(0:一括／1:明細)
            gunyZEI_CD = ""                      ' 外税転記税区分(未使用)
            ' This default comes from a shared constant rather than a literal. A TAX_LAST_LINE_NO
            ' row replaces it through CInt.
            gunyTAX_LAST_LINE_NO = GC_KENGEN_MASK_SYOKAI                    ' 最終行No(権限マスター)
            gunyKAZEI_URI_CD = ""                    ' 課税売上科目コード
            gunyKAZEI_SIR_CD = ""                    ' 課税仕入科目コード
            gunyHIKZI_URI_CD = ""                    ' 非課税売上科目コード
            gunyHIKZI_SIR_CD = ""                    ' 非課税仕入科目コード
            gunyINP_MIN_YMD = ""           ' 初期表示最小納品日
            gunyINP_MAX_YMD = ""           ' 初期表示最大納品日
            gunyINP_MIN_YMD_JYUHTU = ""           ' 初期表示最小納品日（受発注管理）
            gunyINP_MAX_YMD_JYUHTU = ""           ' 初期表示最大納品日（受発注管理）
            ' Enum defaults are assigned as enum members. The loop later sets the same variables
            ' from the stored text by converting it to the enum's underlying number.
            gunyINP_TAN_KBN = genmInpTanKbn.Master                    ' 入力単位区分(0:商品マスター／1:運用設定)
            gunyYUKOUZAIKO_KBN = genmYukoZaikoKbn.Yes
            gunyDLT_LOG_YMD = ""
            gunyDLT_SETL_YMD = ""
            gunyTOKHIN_TANKA_KBN = genmTokhinTankaKbn.TokNouHin       ' 特殊品単価区分(0:納品書単価,1:単価マスタ)
            gunySIRHIN_TANKA_KBN = genmSirhinTankaKbn.SirHin          ' 仕入品単価区分(0:仕入品単価,1:商品単価)
            ' 2020/04/30   営業所対応
            gunyUSE_SOUKO = genmKyokaKbn.Ari                          ' 倉庫入力可否(0:不可／1:可)
            gunyUSE_IRISU_CASE = genmKyokaKbn.Ari                     ' 入数(C/S)単位入力可否(0:不可／1:可)
            gunyCHECK_GENKAWARE = genmCheck3Type.Warning              ' 伝票入力時の原価割れチェック(0:なし 1:警告 2:エラー)
            gunyCHECK_ZAIKO = genmCheck3Type.Warning                  ' 伝票入力時の在庫数割れチェック(0:なし 1:警告 2:エラー)
            gunyPRIORITY_YUKOZAIKO = genmKyokaKbn.Ari                 ' 有効在庫数の優先使用(0:不可／1:可)
            gunyCHECK_YOSINGAKU = genmCheck3Type.Warning              ' 伝票入力時の与信限度額チェック(0:なし 1:警告 2:エラー)
            gunyJYU_YOSHIN_CHECK = genmKyokaKbn.Nasi                  ' 受注残高制限(0:不可／1:可)
            ' 2020/07/21 ADD start --------------
            gunyUSE_RELAY_SOUKO_HENKO = genmKyokaKbn.Nasi             ' 中継倉庫変更 制限(0:制限しない／1:制限する)
            gunyUSE_NYUKN_KESI = genmKyokaKbn.Ari                     ' 消し/小計(販売)(0:使用不可／1:使用可)
            gunyUSE_SHA_KESI = genmKyokaKbn.Ari                     ' 消し/小計(仕入)(0:使用不可／1:使用可)
            gunyJYU_USE_MITGENKA = genmKyokaKbn.Ari                   ' 見積時原価参照(0:不可／1:可)
            gunyJYU_USE_DOJIHTU = genmKyokaKbn.Ari                    ' 受注時同時発注(0:不可／1:可)
            gunyURI_AUTO_SYUKKAKBN = genmKyokaKbn.Ari                 ' 売上 出荷区分自動設定(0:不可／1:可)
            gunyURI_HISSU_JYUNO = genmKyokaKbn.Nasi                   ' 売上 受注№必須入力(0:必須入力 しない／1:必須入力 する)
            gunyURI_USE_JYUGENKA = genmKyokaKbn.Ari                   ' 売上 受注原価使用(0:不可／1:可)
            gunyURI_USE_DOJISIR = genmKyokaKbn.Ari                    ' 売上 同時仕入(0:不可／1:可)
            gunyHTU_HISSU_JYUNO = genmKyokaKbn.Nasi                   ' 発注 受注№必須入力(0:不可／1:可)
            gunySIR_HISSU_HTUNO = genmKyokaKbn.Nasi                   ' 仕入 発注№必須入力(0:不可／1:可)
            gunySIR_AUTO_SYUKKAKBN = genmKyokaKbn.Ari                 ' 仕入 入荷区分自動設定(0:不可／1:可)
            gunyPRD_USE_DOJIHTU = genmKyokaKbn.Ari                    ' 生産 同時発注可否(0:不可／1:可)
            gunyUSE_ZEIDENPYU = genmKyokaKbn.Ari                 ' 売上伝票への析出(0:不可／1:可)
            ' 2020/07/21 ADD end   --------------
            gunyUSE_GENKA_TO_TANKA = genmKyokaKbn.Ari
            gunyTANA_SUR_KBN = genmTanaSurKbn.Sur                   ' 棚卸数算出(0:帳簿在庫数／1:棚卸在庫数)
            gunyRIREKI_KBN = genmRirekiKbn.Yes                        ' 履歴伝票管理の有無(0:無し／1:有り)
            gunyTANA_HOU = genmTanaHou.StandardCost
            gunyCALC_LAST_SIR_TNK = genmCalcLastSirTnk.CalcTnk
            gunyGENKA_HOU = genmGenkaHou.StandardCost                 ' 原価方法(0:標準原価／1:移動平均法)
            gunyZAIKO_KJN = genmZaikoKjn.DenYmd                       ' 在庫計上基準(0:伝票日付／1:決算日)
            gunyKAIKEI_SOFT = genmKaikeiSoft.Nasi
            gunySIWAKE_BMN = genmSiwakeBmn.Nasi
            gunyMIHARAI_OPTION = genmMiharaiOption.Nasi
            gunyMOBILE_SYUKKA_OPTION = genmMobileSyukkaOption.Nasi
            gunyGAIKOKU_RIYO = genmKyokaKbn.Ari
            ' The same number is reused in the loop when the BUGYO_21_WAREKI_HOSEI row exists but
            ' its value is blank. A missing row and an empty row therefore give the same result.
            gunyBUGYO_21_WAREKI_HOSEI = 1988
            ' Each of these five digit settings defaults to 1. The loop also falls back to 1 when
            ' the matching row's value is an empty string.
            gunyBUGYO_I_KETA_KMK_CD = 1
            gunyBUGYO_I_KETA_HJO_CD = 1
            gunyBUGYO_I_KETA_BMN_CD = 1
            gunyBUGYO_I_KETA_TORSK_CD = 1
            gunyBUGYO_I_KETA_DEN_NO = 1
            gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari
            gunyTENKIKYOKA_KBN = genmKyokaKbn.Ari
            gunySIHAKYOKA_KBN = genmKyokaKbn.Ari
            gunyTANAKYOKA_KBN = genmKyokaKbn.Ari
            ' The search-initial settings start at their Nasi members. Only a row with the
            ' matching KNSK_INIT_ key changes them.
            gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.Nasi                  ' 検索初期値(事業)
            gunyKNSK_INIT_URI_NOUNYU = genmKnskInitUriNounyu.Nasi                  ' 検索初期値(売_納品書)
            gunyKNSK_INIT_URI_HIN = genmKnskInitUriHin.Nasi                  ' 検索初期値(売_品)
            gunyKNSK_INIT_SIR_CHOKUSO = genmKnskInitSirChokuso.Nasi                  ' 検索初期値(仕_直送)
            gunyKNSK_INIT_SIR_HIN = genmKnskInitSirHin.Nasi                  ' 検索初期値(仕_品)
            gunyDENPYO_KENSAKU_INIT_ON = genmKyokaKbn.Ari                 ' 検索初期値(見積_販売数量)
            ' Zero is the starting value for both search-top counts. A row with a non-numeric
            ' value for either key makes CInt throw, and the call returns -255.
            gunyMST_SEARCH_TOP = 0
            gunyDEN_SEARCH_TOP = 0
            gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari

            ' Port 0 is also what the loop stores when the MAIL_PORT value is not numeric. The two
            ' cases cannot be told apart afterwards.
            gunyMAIL_PORT = 0
            gunySMTP_SERVER = ""
            gunyPRD_MAIL_TO = ""
            ' PRD_KAISO_COUNT starts at 1. Unlike MAIL_PORT, its row value has no numeric guard.
            gunyPRD_KAISO_COUNT = 1

            ' All five approval settings start at SiyoOff. Each one changes only through its own
            ' *_APPROVAL_DENPYO key.
            gunyMIT_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff    '--- 見積排他伝票社内承認設定(0:無し／1:有り)
            gunyJYU_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff    '--- 受注排他伝票社内承認設定(0:無し／1:有り)
            gunyURI_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff    '--- 売上排他伝票社内承認設定(0:無し／1:有り)
            gunyHTU_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff    '--- 発注排他伝票社内承認設定(0:無し／1:有り)
            gunySIR_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff    '--- 仕入排他伝票社内承認設定(0:無し／1:有り)
            gunySYOUNIN_OPTION = genmSyouninOption.Nasi
            gunyBTOB_OPTION = genmSiyoKbn.SiyoOff            '--- BtoB受発注使用する(0:なし、1:あり)
            gunySEIQ_CSV = genmSiyoKbn.SiyoOff
            gunyFB_HIKI_NYUKIN_OPTION = genmSiyoKbn.SiyoOff  ' FB引込入金オプション設定(0:無し、1:有り)
            gunyFB_NYUKIN_FORMAT = genmFbNyukinFormat.nyusyu ' FB入金取込形式(0:入出金区分無し、1:入出金区分有り)
            gunyFB_NYUKIN_SEARCH_SEQSK = genmFbNyukinSearch.irainin   ' 入金取込検索条件　既存得意先(0:依頼人コード・依頼人名、1:受取人コード・受取人名)
            gunyFB_NYUKIN_TESURYO_AUTO = genmKyokaKbn.Ari       ' 入金取込時手数料自動計算(0:不可、1:可)
            ' The fee bounds are Decimal values read with CDec. They stay 0 unless their rows
            ' exist.
            gunyFB_NYUKIN_TESURYO_MIN = 0
            gunyFB_NYUKIN_TESURYO_MAX = 0

            ' A digit count of 0 goes with the integer format "#,##0" set below. The loop builds a
            ' fractional format only when a stored count is non-zero.
            gKetaTANKA_SYOSU_DISP = 0        '--- 単価 小数点桁数(表示)(0〜4)
            gKetaSUR_SYOSU_DISP = 0          '--- 数量 小数点桁数(表示)(0〜4)
            gKetaJUR_SYOSU_DISP = 0          '--- 重量 小数点桁数(表示)(0〜4)
            gKetaNAGASA_SYOSU_DISP = 0       '--- 長さ 小数点桁数(表示)(0〜4)

            gKetaTANKA_SYOSU_CALC = 0        '--- 単価 小数点桁数(計算)(0〜4)
            gKetaSUR_SYOSU_CALC = 0          '--- 数量 小数点桁数(計算)(0〜4)
            gKetaJUR_SYOSU_CALC = 0          '--- 重量 小数点桁数(計算)(0〜4)
            gKetaNAGASA_SYOSU_CALC = 0       '--- 長さ 小数点桁数(計算)(0〜4)

            ' No key reads these item-master counts directly. They change only when the matching
            ' display key is processed, which copies the display value into them.
            gKetaHINMST_TANKA_SYOSU_DISP = 0     '--- ハンドJオプション用
            gKetaHINMST_SUR_SYOSU_DISP = 0
            gKetaHINMST_JUR_SYOSU_DISP = 0
            gKetaHINMST_NAGASA_SYOSU_DISP = 0

            ' The default format assumes zero decimal places. The loop rebuilds it only for a
            ' non-zero count, so this reset is what makes a stored 0 produce "#,##0".
            gstrFmtTankaSyosuDisp = "#,##0"       '--- 単価 小数点含桁数フォーマット(0〜4)
            gstrFmtSurSyosuDisp = "#,##0"         '--- 数量 小数点含桁数フォーマット(0〜4)
            gstrFmtJurSyosuDisp = "#,##0"         '--- 重量 小数点含桁数フォーマット(0〜4)
            gstrFmtNagasaSyosuDisp = "#,##0"      '--- 長さ 小数点含桁数フォーマット(0〜4)

            gstrFmtTankaSyosuCalc = "#,##0"       '--- 単価 小数点含桁数フォーマット(0〜4)
            gstrFmtSurSyosuCalc = "#,##0"         '--- 数量 小数点含桁数フォーマット(0〜4)
            gstrFmtJurSyosuCalc = "#,##0"         '--- 重量 小数点含桁数フォーマット(0〜4)
            gstrFmtNagasaSyosuCalc = "#,##0"      '--- 長さ 小数点含桁数フォーマット(0〜4)
            ' No key in the row loop assigns this format, so after a successful load it is still
            ' "#,##0".
            gstrFmtJurYukoCalc = "#,##0"

            gstrFmtHinMstTankaSyosuDisp = "#,##0"       '--- 単価 小数点含桁数フォーマット(0〜4)
            gstrFmtHinMstSurSyosuDisp = "#,##0"         '--- 数量 小数点含桁数フォーマット(0〜4)
            gstrFmtHinMstJurSyosuDisp = "#,##0"         '--- 重量 小数点含桁数フォーマット(0〜4)
            gstrFmtHinMstNagasaSyosuDisp = "#,##0"      '--- 長さ 小数点含桁数フォーマット(0〜4)

            ' 2020/05/08   営業所対応
            gstrKIKAKU_TITLE = "規格・型番"            ' 規格 名称
            ' Category and classification label names start empty. Each one is filled only by its
            ' own row, stored exactly as read.
            gstrTOKSK_KBN1 = ""              ' 特殊品区分名称１
            gstrTOKSK_KBN2 = ""              ' 特殊品区分名称２
            gstrTOKSK_KBN3 = ""              ' 特殊品区分名称３
            gstrTOKSK_KBN4 = ""              ' 特殊品区分名称４
            gstrTOKSK_KBN5 = ""              ' 特殊品区分名称５
            gstrSIRSK_KBN1 = ""              ' 仕入先区分名称１
            gstrSIRSK_KBN2 = ""              ' 仕入先区分名称２
            gstrSIRSK_KBN3 = ""              ' 仕入先区分名称３
            gstrSIRSK_KBN4 = ""              ' 仕入先区分名称４
            gstrSIRSK_KBN5 = ""              ' 仕入先区分名称５
            gstrHIN_KBN1 = ""        ' 品区分１ 名称
            gstrHIN_KBN2 = ""        ' 品区分２ 名称
            gstrHIN_KBN3 = ""        ' 品区分３ 名称
            gstrHIN_KBN4 = ""        ' 品区分４ 名称
            gstrHIN_KBN5 = ""        ' 品区分５ 名称
            gstrHIN_BNR1 = ""        ' 品分類１ 名称
            gstrHIN_BNR2 = ""        ' 品分類２ 名称
            gstrHIN_BNR3 = ""        ' 品分類３ 名称
            gstrHIN_BNR4 = ""        ' 品分類４ 名称
            gstrHIN_BNR5 = ""        ' 品分類５ 名称
            gstrHIN_BNR6 = ""        ' 品分類６ 名称

            '-----------------------------------------------------------
            '   SQL文の編集
            strSQL = ""
            ' Only rows with empty PG_ID and TAN_CD for the current company are selected. Rows
            ' that carry a program or staff value are not loaded by this function.
            strSQL = strSQL & "SELECT * FROM C15_UNYO "
            strSQL = strSQL & " WHERE "
            strSQL = strSQL & " PG_ID = '' AND "
            strSQL = strSQL & " TAN_CD = '' AND "
            ' Replace doubles any single quote so the company code stays inside the SQL literal.
            ' For example, O'K becomes 'O''K'.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            '-----------------------------------------------------------
            '   データセット
            DsUnyoSet = New DataSet
            ' ExecuteAdapter fills DsUnyoSet with the query result and returns a status code that
            ' is checked in the branches below.
            rtnDs = gcnnMain.ExecuteAdapter(strSQL, DsUnyoSet, "")
            ' A negative status means the read itself failed. The message is set, and the jump
            ' skips the loop, leaving every global at its default.
            If rtnDs < 0 Then
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
                ' Branching out of the Try block still runs Finally, which disposes the DataSet
                ' before control reaches the exit label.
                GoTo FK01_GetUnyoInfoComm_EXIT
            ElseIf rtnDs = Com01Def.Com01Err.Inv Then
                ' This branch is for the no-data status. It returns -255 like a read error, but
                ' with a different message.
                PO_ErrMsg = "運用設定データがありません。"
                GoTo FK01_GetUnyoInfoComm_EXIT
            Else

                ' Only the first table of the filled DataSet is read.
                With DsUnyoSet.Tables(0)
                    ' Rows are applied in table order. If a key appears twice, the later row
                    ' overwrites the earlier one. An empty table skips the loop, keeps all
                    ' defaults and still returns 0.
                    For i = 0 To .Rows.Count - 1
                        With .Rows(i)
                            ' A DBNull in UNYO_VAL makes this conversion to String throw. The call
                            ' then goes to Catch and returns -255 with the remaining rows
                            ' unapplied.
                            strVal = CType(.Item("UNYO_VAL"), String)
                            ' There is no Case Else, so a key that matches none of the cases is
                            ' silently ignored.
                            Select Case CType(.Item("UNYO_KEY"), String)
                                Case "KAISI_YMD" : gunyKAISI_YMD = strVal
                                Case "KESSAN_MD" : gunyKESSAN_MD = strVal
                                ' CType from text to an enum converts the text as a number: "1"
                                ' becomes member value 1. Text that is not a number throws and
                                ' ends the load. A number with no defined member is stored without
                                ' error.
                                Case "ZEI_SANSYUTU" : gunyZEI_SANSYUTU = CType(strVal, genmZeiSansyutu)
                                Case "ZEI_KEISAN" : gunyZEI_KEISAN = CType(strVal, genmZeiKeisan)
                                Case "ZEI_CD" : gunyZEI_CD = strVal
                                ' There is no blank fallback here, unlike the BUGYO_ keys. An
                                ' empty value makes CInt throw, and the whole call returns -255.
                                Case "TAX_LAST_LINE_NO" : gunyTAX_LAST_LINE_NO = CInt(strVal)
                                Case "KAZEI_URI_CD" : gunyKAZEI_URI_CD = strVal
                                Case "KAZEI_SIR_CD" : gunyKAZEI_SIR_CD = strVal
                                Case "HIKZI_URI_CD" : gunyHIKZI_URI_CD = strVal
                                Case "HIKZI_SIR_CD" : gunyHIKZI_SIR_CD = strVal
                                Case "INP_MIN_YMD" : gunyINP_MIN_YMD = strVal
                                Case "INP_MAX_YMD" : gunyINP_MAX_YMD = strVal
                                Case "INP_MIN_YMD_JYUHTU" : gunyINP_MIN_YMD_JYUHTU = strVal
                                Case "INP_MAX_YMD_JYUHTU" : gunyINP_MAX_YMD_JYUHTU = strVal
                                ' The single-line Case form assigns directly. Every enum key from
                                ' here on follows the same text-to-number conversion and failure
                                ' rule as ZEI_SANSYUTU.
                                Case "INP_TAN_KBN" : gunyINP_TAN_KBN = CType(strVal, genmInpTanKbn)
                                Case "YUKOUZAIKO_KBN" : gunyYUKOUZAIKO_KBN = CType(strVal, genmYukoZaikoKbn)
                                Case "DLT_LOG_YMD" : gunyDLT_LOG_YMD = strVal
                                Case "DLT_SETL_YMD" : gunyDLT_SETL_YMD = strVal
                                ' 2019/08/21 (特殊品、仕入品の追加)
                                Case "TOKHIN_TANKA_KBN" : gunyTOKHIN_TANKA_KBN = CType(strVal, genmTokhinTankaKbn)
                                Case "SIRHIN_TANKA_KBN" : gunySIRHIN_TANKA_KBN = CType(strVal, genmSirhinTankaKbn)
                                ' 2020/04/30   営業所対応
                                Case "USE_SOUKO" : gunyUSE_SOUKO = CType(strVal, genmKyokaKbn)
                                Case "USE_IRISU_CASE" : gunyUSE_IRISU_CASE = CType(strVal, genmKyokaKbn)
                                Case "CHECK_GENKAWARE" : gunyCHECK_GENKAWARE = CType(strVal, genmCheck3Type)
                                Case "CHECK_ZAIKO" : gunyCHECK_ZAIKO = CType(strVal, genmCheck3Type)
                                Case "PRIORITY_YUKOZAIKO" : gunyPRIORITY_YUKOZAIKO = CType(strVal, genmKyokaKbn)
                                Case "CHECK_YOSINGAKU" : gunyCHECK_YOSINGAKU = CType(strVal, genmCheck3Type)
                                ' 2020/07/21 ADD start --------------
                                Case "JYU_YOSHIN_CHECK" : gunyJYU_YOSHIN_CHECK = CType(strVal, genmKyokaKbn)
                                Case "USE_RELAY_SOUKO_HENKO" : gunyUSE_RELAY_SOUKO_HENKO = CType(strVal, genmKyokaKbn)
                                Case "USE_NYUKN_KESI" : gunyUSE_NYUKN_KESI = CType(strVal, genmKyokaKbn)
                                Case "USE_SHA_KESI" : gunyUSE_SHA_KESI = CType(strVal, genmKyokaKbn)
                                Case "JYU_USE_MITGENKA" : gunyJYU_USE_MITGENKA = CType(strVal, genmKyokaKbn)
                                Case "JYU_USE_DOJIHTU" : gunyJYU_USE_DOJIHTU = CType(strVal, genmKyokaKbn)
                                Case "URI_AUTO_SYUKKAKBN" : gunyURI_AUTO_SYUKKAKBN = CType(strVal, genmKyokaKbn)
                                Case "URI_HISSU_JYUNO" : gunyURI_HISSU_JYUNO = CType(strVal, genmKyokaKbn)
                                Case "URI_USE_JYUGENKA" : gunyURI_USE_JYUGENKA = CType(strVal, genmKyokaKbn)
                                Case "URI_USE_DOJISIR" : gunyURI_USE_DOJISIR = CType(strVal, genmKyokaKbn)
                                Case "HTU_HISSU_JYUNO" : gunyHTU_HISSU_JYUNO = CType(strVal, genmKyokaKbn)
                                Case "SIR_HISSU_HTUNO" : gunySIR_HISSU_HTUNO = CType(strVal, genmKyokaKbn)
                                Case "SIR_AUTO_SYUKKAKBN" : gunySIR_AUTO_SYUKKAKBN = CType(strVal, genmKyokaKbn)
                                Case "PRD_USE_DOJIHTU" : gunyPRD_USE_DOJIHTU = CType(strVal, genmKyokaKbn)
                                Case "USE_ZEIDENPYU" : gunyUSE_ZEIDENPYU = CType(strVal, genmKyokaKbn)
                                ' 2020/07/21 ADD end   --------------

                                Case "USE_GENKA_TO_TANKA" : gunyUSE_GENKA_TO_TANKA = CType(strVal, genmKyokaKbn)
                                Case "TANA_SUR_KBN" : gunyTANA_SUR_KBN = CType(strVal, genmTanaSurKbn)
                                Case "RIREKI_KBN" : gunyRIREKI_KBN = CType(strVal, genmRirekiKbn)
                                Case "TANA_HOU" : gunyTANA_HOU = CType(strVal, genmTanaHou)
                                Case "CALC_LAST_SIR_TNK"
                                    gunyCALC_LAST_SIR_TNK = CType(strVal, genmCalcLastSirTnk)
                                Case "GENKA_HOU" : gunyGENKA_HOU = CType(strVal, genmGenkaHou)
                                Case "ZAIKO_KJN" : gunyZAIKO_KJN = CType(strVal, genmZaikoKjn)
                                Case "KAIKEI_SOFT" : gunyKAIKEI_SOFT = CType(strVal, genmKaikeiSoft)
                                Case "SIWAKE_BMN" : gunySIWAKE_BMN = CType(strVal, genmSiwakeBmn)
                                Case "MIHARAI_OPTION" : gunyMIHARAI_OPTION = CType(strVal, genmMiharaiOption)
                                Case "MOBILE_SYUKKA_OPTION" : gunyMOBILE_SYUKKA_OPTION = CType(strVal, genmMobileSyukkaOption)
                                Case "GAIKOKU_RIYO" : gunyGAIKOKU_RIYO = CType(strVal, genmKyokaKbn)
                                Case "BUGYO_21_WAREKI_HOSEI"
                                    ' Only an exactly empty string takes the default. Any other
                                    ' text goes to CInt, so "2019" stores 2019 and non-numeric
                                    ' text throws.
                                    If "" = strVal Then
                                        gunyBUGYO_21_WAREKI_HOSEI = 1988
                                    Else
                                        gunyBUGYO_21_WAREKI_HOSEI = CInt(strVal)
                                    End If
                                ' The five digit-width keys share one pattern: an empty value
                                ' means 1, otherwise the number is converted with CInt.
                                Case "BUGYO_I_KETA_KMK_CD"
                                    If "" = strVal Then
                                        gunyBUGYO_I_KETA_KMK_CD = 1
                                    Else
                                        gunyBUGYO_I_KETA_KMK_CD = CInt(strVal)
                                    End If
                                Case "BUGYO_I_KETA_HJO_CD"
                                    If "" = strVal Then
                                        gunyBUGYO_I_KETA_HJO_CD = 1
                                    Else
                                        gunyBUGYO_I_KETA_HJO_CD = CInt(strVal)
                                    End If
                                Case "BUGYO_I_KETA_BMN_CD"
                                    If "" = strVal Then
                                        gunyBUGYO_I_KETA_BMN_CD = 1
                                    Else
                                        gunyBUGYO_I_KETA_BMN_CD = CInt(strVal)
                                    End If
                                Case "BUGYO_I_KETA_TORSK_CD"
                                    If "" = strVal Then
                                        gunyBUGYO_I_KETA_TORSK_CD = 1
                                    Else
                                        gunyBUGYO_I_KETA_TORSK_CD = CInt(strVal)
                                    End If
                                Case "BUGYO_I_KETA_DEN_NO"
                                    If "" = strVal Then
                                        gunyBUGYO_I_KETA_DEN_NO = 1
                                    Else
                                        gunyBUGYO_I_KETA_DEN_NO = CInt(strVal)
                                    End If
                                ' These permission and posting keys convert the stored number text
                                ' into their enum types, in the same way as the other enum cases.
                                Case "AKAKUROTENKI_KBN" : gunyAKAKUROTENKI_KBN = CType(strVal, genmAkakuroTenkiKbn)
                                Case "TENKIKYOKA_KBN" : gunyTENKIKYOKA_KBN = CType(strVal, genmKyokaKbn)
                                Case "SIHAKYOKA_KBN" : gunySIHAKYOKA_KBN = CType(strVal, genmKyokaKbn)
                                Case "TANAKYOKA_KBN" : gunyTANAKYOKA_KBN = CType(strVal, genmKyokaKbn)
                                Case "KNSK_INIT_JIGYOU"
                                    gunyKNSK_INIT_JIGYOU = CType(strVal, genmKnskInitJigyou)
                                Case "KNSK_INIT_URI_NOUNYU"
                                    gunyKNSK_INIT_URI_NOUNYU = CType(strVal, genmKnskInitUriNounyu)
                                Case "KNSK_INIT_URI_HIN"
                                    gunyKNSK_INIT_URI_HIN = CType(strVal, genmKnskInitUriHin)
                                Case "KNSK_INIT_SIR_CHOKUSO"
                                    gunyKNSK_INIT_SIR_CHOKUSO = CType(strVal, genmKnskInitSirChokuso)
                                Case "KNSK_INIT_SIR_HIN"
                                    gunyKNSK_INIT_SIR_HIN = CType(strVal, genmKnskInitSirHin)
                                Case "DENPYO_KENSAKU_INIT_ON"
                                    gunyDENPYO_KENSAKU_INIT_ON = CType(strVal, genmKyokaKbn)
                                ' Both search-top counts use plain CInt, so a blank or non-numeric
                                ' value ends the load with -255.
                                Case "MST_SEARCH_TOP" : gunyMST_SEARCH_TOP = CInt(strVal)
                                Case "DEN_SEARCH_TOP" : gunyDEN_SEARCH_TOP = CInt(strVal)
                                Case "HYOJI_SETTEI_TANTO" : gunyHYOJI_SETTEI_TANTO = CType(strVal, genmKyokaKbn)
                                ' The count read here drives the display format and is then copied
                                ' into the calc and item-master variables and formats.
                                Case "TANKA_SYOSU_DISP"
                                    gKetaTANKA_SYOSU_DISP = CInt(strVal)
                                    ' New String("0", n) repeats the zero n times. A value of "2"
                                    ' gives "#,##0.00". A value of "0" skips the rebuild and keeps
                                    ' the "#,##0" set at the start of the call. A negative value
                                    ' makes the String constructor throw.
                                    If CInt(strVal) <> 0 Then
                                        gstrFmtTankaSyosuDisp = "#,##0." & New String("0", CInt(strVal))
                                    End If
                                    ' The calc and item-master digit counts always copy the
                                    ' display count, because no key of their own is read. Their
                                    ' format strings copy the display format.
                                    gKetaTANKA_SYOSU_CALC = gKetaTANKA_SYOSU_DISP
                                    gstrFmtTankaSyosuCalc = gstrFmtTankaSyosuDisp

                                    gKetaHINMST_TANKA_SYOSU_DISP = gKetaTANKA_SYOSU_DISP
                                    gstrFmtHinMstTankaSyosuDisp = gstrFmtTankaSyosuDisp

                                ' The quantity digits follow the same steps as the unit-price
                                ' digits. For example, "3" gives "#,##0.000", which is then copied
                                ' to the calc and item-master format variables.
                                Case "SUR_SYOSU_DISP"
                                    gKetaSUR_SYOSU_DISP = CInt(strVal)
                                    If CInt(strVal) <> 0 Then
                                        gstrFmtSurSyosuDisp = "#,##0." & New String("0", CInt(strVal))
                                    End If
                                    gKetaSUR_SYOSU_CALC = gKetaSUR_SYOSU_DISP
                                    gstrFmtSurSyosuCalc = gstrFmtSurSyosuDisp
                                    gKetaHINMST_SUR_SYOSU_DISP = gKetaSUR_SYOSU_DISP
                                    gstrFmtHinMstSurSyosuDisp = gstrFmtSurSyosuDisp

                                ' The weight digits follow the same steps: count, optional format
                                ' rebuild, then copies to calc and item-master.
                                Case "JUR_SYOSU_DISP"
                                    gKetaJUR_SYOSU_DISP = CInt(strVal)
                                    If CInt(strVal) <> 0 Then
                                        gstrFmtJurSyosuDisp = "#,##0." & New String("0", CInt(strVal))
                                    End If
                                    gKetaJUR_SYOSU_CALC = gKetaJUR_SYOSU_DISP
                                    gstrFmtJurSyosuCalc = gstrFmtJurSyosuDisp

                                    gKetaHINMST_JUR_SYOSU_DISP = gKetaJUR_SYOSU_DISP
                                    gstrFmtHinMstJurSyosuDisp = gstrFmtJurSyosuDisp

                                ' The length digits follow the same steps as the other three digit
                                ' keys.
                                Case "NAGASA_SYOSU_DISP"
                                    gKetaNAGASA_SYOSU_DISP = CInt(strVal)
                                    If CInt(strVal) <> 0 Then
                                        gstrFmtNagasaSyosuDisp = "#,##0." & New String("0", CInt(strVal))
                                    End If
                                    gKetaNAGASA_SYOSU_CALC = gKetaNAGASA_SYOSU_DISP
                                    gstrFmtNagasaSyosuCalc = gstrFmtNagasaSyosuDisp

                                    gKetaHINMST_NAGASA_SYOSU_DISP = gKetaNAGASA_SYOSU_DISP
                                    gstrFmtHinMstNagasaSyosuDisp = gstrFmtNagasaSyosuDisp

                                Case "MAIL_PORT"
                                    ' IsNumeric guards the conversion, so text such as "abc"
                                    ' leaves the port at 0 instead of raising an exception.
                                    If IsNumeric(strVal) Then
                                        gunyMAIL_PORT = CInt(strVal)
                                    Else
                                        gunyMAIL_PORT = 0
                                    End If
                                Case "SMTP_SERVER"
                                    ' Trim drops surrounding spaces from the server name and
                                    ' recipient text. An all-space value therefore becomes an
                                    ' empty string.
                                    gunySMTP_SERVER = strVal.Trim
                                Case "PRD_MAIL_TO"
                                    gunyPRD_MAIL_TO = strVal.Trim
                                Case "PRD_KAISO_COUNT"
                                    ' Unlike MAIL_PORT, this key has no numeric check, so a blank
                                    ' or non-numeric value makes CInt throw.
                                    gunyPRD_KAISO_COUNT = CInt(strVal)

                                ' The approval settings convert number text into genmSiyoKbn
                                ' members, with the same failure rule as the other enum cases.
                                Case "MIT_APPROVAL_DENPYO" : gunyMIT_APPROVAL_DENPYO = CType(strVal, genmSiyoKbn)   '--- 見積排他伝票社内承認設定(0:無し／1:有り)
                                Case "JYU_APPROVAL_DENPYO" : gunyJYU_APPROVAL_DENPYO = CType(strVal, genmSiyoKbn)   '--- 受注排他伝票社内承認設定(0:無し／1:有り)
                                Case "URI_APPROVAL_DENPYO" : gunyURI_APPROVAL_DENPYO = CType(strVal, genmSiyoKbn)   '--- 売上排他伝票社内承認設定(0:無し／1:有り)
                                Case "HTU_APPROVAL_DENPYO" : gunyHTU_APPROVAL_DENPYO = CType(strVal, genmSiyoKbn)   '--- 発注排他伝票社内承認設定(0:無し／1:有り)
                                Case "SIR_APPROVAL_DENPYO" : gunySIR_APPROVAL_DENPYO = CType(strVal, genmSiyoKbn)   '--- 仕入排他伝票社内承認設定(0:無し／1:有り)
                                Case "SYOUNIN_OPTION"
                                    gunySYOUNIN_OPTION = CType(strVal, genmSyouninOption)
                                Case "BTOB_OPTION" : gunyBTOB_OPTION = CType(strVal, genmSiyoKbn)                      '--- BtoB受発注使用する(0:なし、1:あり)
                                Case "SEIQ_CSV" : gunySEIQ_CSV = CType(strVal, genmSiyoKbn)
                                Case "FB_HIKI_NYUKIN_OPTION" : gunyFB_HIKI_NYUKIN_OPTION = CType(strVal, genmSiyoKbn)               ' FB引込み入金オプション設定
                                Case "FB_NYUKIN_FORMAT" : gunyFB_NYUKIN_FORMAT = CType(strVal, genmFbNyukinFormat)                  '  FB入金取込形式（0:入出金区分無し、1:入出金区分有り）
                                Case "FB_NYUKIN_SEARCH_SEQSK" : gunyFB_NYUKIN_SEARCH_SEQSK = CType(strVal, genmFbNyukinSearch)      '入金取込検索条件　既存得意先(0:依頼人コード・依頼人名、1:受取人コード・受取人名)
                                Case "FB_NYUKIN_TESURYO_AUTO" : gunyFB_NYUKIN_TESURYO_AUTO = CType(strVal, genmKyokaKbn)            ' FB入金取込時手数料自動計算(0:不可、1:可)
                                ' CDec keeps the fee bounds as exact decimals. A blank value
                                ' throws here, as it does for the CInt keys.
                                Case "FB_NYUKIN_TESURYO_MIN" : gunyFB_NYUKIN_TESURYO_MIN = CDec(strVal)
                                Case "FB_NYUKIN_TESURYO_MAX" : gunyFB_NYUKIN_TESURYO_MAX = CDec(strVal)
                                ' Label names are stored without trimming or blank checks. An
                                ' empty KIKAKU_TITLE row therefore replaces the default title with
                                ' an empty string.
                                Case "KIKAKU_TITLE" : gstrKIKAKU_TITLE = strVal         ' 規格 名称(規格・型番)
                                Case "TOKSK_KBN1" : gstrTOKSK_KBN1 = strVal           ' 特殊品区分名称１(特区分1)
                                Case "TOKSK_KBN2" : gstrTOKSK_KBN2 = strVal           ' 特殊品区分名称２(特区分2)
                                Case "TOKSK_KBN3" : gstrTOKSK_KBN3 = strVal           ' 特殊品区分名称３(特区分3)
                                Case "TOKSK_KBN4" : gstrTOKSK_KBN4 = strVal           ' 特殊品区分名称４(特区分4)
                                Case "TOKSK_KBN5" : gstrTOKSK_KBN5 = strVal           ' 特殊品区分名称５(特区分5)
                                Case "SIRSK_KBN1" : gstrSIRSK_KBN1 = strVal           ' 仕入先区分名称１(仕入区分1)
                                Case "SIRSK_KBN2" : gstrSIRSK_KBN2 = strVal           ' 仕入先区分名称２(仕入区分2)
                                Case "SIRSK_KBN3" : gstrSIRSK_KBN3 = strVal           ' 仕入先区分名称３(仕入区分3)
                                Case "SIRSK_KBN4" : gstrSIRSK_KBN4 = strVal           ' 仕入先区分名称４(仕入区分4)
                                Case "SIRSK_KBN5" : gstrSIRSK_KBN5 = strVal           ' 仕入先区分名称５(仕入区分5)
                                Case "HIN_KBN1" : gstrHIN_KBN1 = strVal           ' 品区分１ 名称(品区分1)
                                Case "HIN_KBN2" : gstrHIN_KBN2 = strVal           ' 品区分２ 名称(品区分2)
                                Case "HIN_KBN3" : gstrHIN_KBN3 = strVal           ' 品区分３ 名称(品区分3)
                                Case "HIN_KBN4" : gstrHIN_KBN4 = strVal           ' 品区分４ 名称(品区分4)
                                Case "HIN_KBN5" : gstrHIN_KBN5 = strVal           ' 品区分５ 名称(品区分5)
                                Case "HIN_BNR1" : gstrHIN_BNR1 = strVal           ' 品分類１ 名称(品分１)
                                Case "HIN_BNR2" : gstrHIN_BNR2 = strVal           ' 品分類２ 名称(品分２)
                                Case "HIN_BNR3" : gstrHIN_BNR3 = strVal           ' 品分類３ 名称(品分３)
                                Case "HIN_BNR4" : gstrHIN_BNR4 = strVal           ' 品分類４ 名称(品分４)
                                Case "HIN_BNR5" : gstrHIN_BNR5 = strVal           ' 品分類５ 名称(品分５)
                                Case "HIN_BNR6" : gstrHIN_BNR6 = strVal           ' 品分類６ 名称(品分６)
                            End Select
                        End With
                    Next
                End With
            End If

            ' Setting the variable to Nothing after disposing it makes the Finally check skip a
            ' second Dispose on the success path.
            DsUnyoSet.Dispose() : DsUnyoSet = Nothing

            ' Finally still runs after this Return. With the DataSet already Nothing, it does
            ' nothing.
            Return 0

        Catch ex As Exception
            ' A StackTrace created inside this method has the method itself as frame 0. The
            ' message therefore ends with the module's type name and this function's name. The
            ' result stays at the pre-set -255.
            Dim callStak As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim thisMethod As System.Diagnostics.StackFrame = callStak.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                & thisMethod.GetMethod.ReflectedType.ToString() & vbCrLf _
                & thisMethod.GetMethod.Name
        Finally
            ' The nested Try ignores any error from Dispose, so cleanup cannot replace the result
            ' or message already decided above.
            Try
                If Not DsUnyoSet Is Nothing Then DsUnyoSet.Dispose()
            Catch ex As Exception
            End Try
        End Try
' Both GoTo branches land here after Finally has run. The function then ends with the -255
' assigned at the start.
FK01_GetUnyoInfoComm_EXIT:
    End Function

End Module
