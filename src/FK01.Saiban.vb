' Allocates the internal data number and the document number for a document category, and can
' preview or commit them, using the parent numbering table C03_SAIBANOYA and the per-period child
' table C04_SAIBANKO for the company in gstrKaiCd through the shared connection gcnnMain. The full
' path starts from the document date. It derives the settlement date, calls the sales-info insert
' helper for that date, and reads the parent row with UPDLOCK when updating. It then increments
' the data number and, for monthly numbering, turns the monthly closing date into a month index 1
' to 12 that selects a TUKI_NO_n column. Next it reads, creates or increments the child row,
' checks both numbers against MAX_NO, and writes the parent row last. The public functions return
' 0 on success, -150 when a number passes MAX_NO and -255 for every other failure, while the
' private readers return 15 for no row and -25 for a lock error.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports Com01Def
Imports FkHBDef

Partial Public Module FK01

    '採番処理(A-0205)から移管した処理一覧
    ' 採番処理
    ' （参照）
    '　① FK01_CalcKessanYmd   ： 決算年月日の算出
    '　② FK01_Insert_C02_HANB_NDO   ： 販売情報マスタ追加
    '　③ FK01_Read_C03_SAIBANOYA   ： 採番管理親マスタ読込 【排他】
    '　④ FK01_CalcMonSimYmd    ： 月次締切日の算出  
    '　⑤ FK01_GetHanbInfo  ： 販売情報マスタ読込
    '　⑥ FK01_Read_C04_SAIBANKO  ： 採番管理子マスタ読込
    '　⑦ FK01_Insert_C04_SAIBANKO  ： 採番管理子マスタ追加
    '　⑧ FK01_Update_C04_SAIBANKO  ： 採番管理子マスタ更新

    ' ******************************************************************************
    '   機能　　：採番処理(A-0205)から移管した処理一覧
    '               (採番処理)
    '   事実　　：PI_DenBnrCd   ：伝票分類コード(渡り)
    '               PI_DenYmd    ：伝票日付(2016/01/01)
    '   説明　　：
    '   備考　　：
    ' ******************************************************************************

    ''' <summary>
    ''' 採番処理(採番範囲・連番取得)
    ''' </summary>
    ''' <param name="PI_Update">(IN)採番管理用マスタの更新　True：する</param>
    ''' <param name="PI_DenBnrCd">(IN)伝票分類コード</param>
    ''' <param name="PI_DenYmd">(IN)伝票日付(2016/01/01)</param>
    ''' <param name="PO_SaibanHou">(OUT)採番方法</param>
    ''' <param name="PO_DataNo">(OUT)データNo</param>
    ''' <param name="PO_DenNo">(OUT)伝票No</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PO_MinNo">(OUT・任意)採番範囲下限</param>
    ''' <param name="PO_MaxNo">(OUT・任意)採番範囲上限</param>
    ''' <returns>処理結果(0:成功 0以外:失敗)</returns>
    Public Function FK01_GetSaiban( _
            ByVal PI_Update As Boolean, _
            ByVal PI_DenBnrCd As String, _
            ByVal PI_DenYmd As String, _
            ByRef PO_SaibanHou As FKDef.genmSaibanHou, _
            ByRef PO_DataNo As Integer, _
            ByRef PO_DenNo As Integer, _
            ByRef PO_ErrMsg As String, _
        Optional ByRef PO_MinNo As Integer = 0, _
        Optional ByRef PO_MaxNo As Integer = 0) As Integer

        ' Receives each helper's status: 0 is success, and the two readers also report 15 for no
        ' matching row and -25 for a lock error.
        Dim intRtn As Integer                       'sub戻り値
        ' Filled only on the monthly path; its MON_SIMYMD_1 to MON_SIMYMD_11 dates are matched
        ' against the monthly closing date to find the month index.
        Dim typHanbInfo As New gtypHanbInfo
        ' Month index 1 to 12 that selects TUKI_NO_n in the child table; it stays 0 for annual
        ' numbering, and 0 makes FK01_Read_C04_SAIBANKO read NEN_NO instead.
        Dim intKeikaTuki As Integer


        ' Filled by the parent read and used only inside the range-overflow messages.
        Dim strDenBnrNm As String = ""      '伝票分類名称

        Dim strKessanYmd As String     '決算年月日(2016/12/31)
        Dim strMonSimYmd As String     '月次決算締日(2016/1/1)

        ' Receives EIQ_NO, the perpetual serial, from the parent row. It is incremented only for
        ' EikyuRenban, but it is written back on every parent update, so other methods store it
        ' unchanged.
        Dim lngMaxDenNo As Integer     'APPLICATION ATTRIBUTE(採番管理マス Ｄ－－０００伝票Ｎｏ)
        ' Every jump to Proc_End that does not set this value returns -255, so a helper's own 15
        ' or -25 never reaches the caller; only PO_ErrMsg tells them apart.
        Dim FuncRtn As Integer = -255 ' 戻り値(初期値異常)
        Try

            ' Outputs are reset before any work. A later failure can still leave values that were
            ' read up to that point, so callers must check the return value, not the outputs.
            PO_SaibanHou = Nothing
            PO_DataNo = Nothing
            PO_DenNo = Nothing
            PO_ErrMsg = ""

            ' 0 is the value the range check treats as "no upper limit"; it changes only when the
            ' parent row has a non-null MAX_NO.
            PO_MinNo = Nothing
            PO_MaxNo = Nothing

            strKessanYmd = ""
            strMonSimYmd = ""
            intKeikaTuki = 0


            '       # データＮｏ、伝票Ｎｏの採番 #
            '        ・採番管理親マスタ（以下”マスタ”）読込
            '           （伝票分類名称）、採番方法
            '           採番方法="月次連番"であれば月次決算実施日を別のマスタから読み込み
            '           「2016/05/29」のような期間を「5」に変換
            '        ・データNoと、上記期間の伝票Noをマスタから読み込んで１加算→更新
            '           期間は決算年月日基準（Ｃ０１採番管理マスタ）


            '       決算年月日の算出
            intRtn = FK01_CalcKessanYmd(PI_DenYmd, strKessanYmd)
            ' The settlement date is the key of the sales-info row and of the child numbering row,
            ' so no later step can run without it.
            If intRtn <> 0 Then
                PO_ErrMsg = "決算年月日の算出に失敗しました"
                GoTo Proc_End
            End If

            '       販売情報マスタ追加
            intRtn = FK01_Insert_C02_HANB_NDO(strKessanYmd, PO_ErrMsg)
            ' The insert helper writes its own message into PO_ErrMsg, so it is passed on
            ' unchanged.
            If intRtn <> 0 Then
                GoTo Proc_End
            End If

            '       採番管理親マスタ読込
            intRtn = FK01_Read_C03_SAIBANOYA(PI_DenBnrCd, PI_Update, _
                                            strDenBnrNm, PO_SaibanHou, PO_DataNo, lngMaxDenNo, _
                                            PO_ErrMsg, PO_MinNo, PO_MaxNo)
            ' 15 means no parent row exists for this category and company, and -25 means the
            ' locked read could not get the row. Any other nonzero code keeps the reader's own
            ' message.
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（採番管理親マスタのデータが不足しています。）"
                ElseIf intRtn = -25 Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                "（採番管理親マスタ）"
                End If
                GoTo Proc_End
            End If

            ' Incremented even when PI_Update is False, so a preview shows the next value without
            ' using it up; only FK01_Update_C03_SAIBANOYA at the end stores it.
            PO_DataNo = PO_DataNo + 1 ' データNoの採番

            '       月次締切日の算出(肩月処理期)
            If PO_SaibanHou = FKDef.genmSaibanHou.Tuki Then
                ' 月次決算実施日の場合

                ' 2011.09.07 観月対応
                intRtn = FK01_CalcMonSimYmd(PI_DenYmd, strMonSimYmd)
                ' The monthly closing date for the document date is compared as a string with the
                ' dates in the sales-info row, so both helpers must produce the same format.
                If intRtn <> 0 Then
                    PO_ErrMsg = "月次締切日の算出に失敗しました"
                    GoTo Proc_End
                End If

                ' The structure is reset before FK01_GetHanbInfo fills it for the settlement year
                ' of strKessanYmd.
                typHanbInfo.Initialize()
                intRtn = FK01_GetHanbInfo(strKessanYmd, typHanbInfo, PO_ErrMsg)

                If intRtn <> 0 Then
                    GoTo Proc_End
                End If

                ' 決算年月日から決算（年処理締め）設定を引き当て または　発行日付から決算設定を引き当て('16/02/15)
                ' 決算設定にもとづく経過月次数を求める
                If typHanbInfo.MON_SIMYMD_1 = strMonSimYmd Then
                    ' The index is the position of strMonSimYmd among MON_SIMYMD_1 to
                    ' MON_SIMYMD_11, checked in order with the first match winning. For example, a
                    ' match on MON_SIMYMD_5 gives 5, and TUKI_NO_5 is then used.
                    intKeikaTuki = 1
                ElseIf typHanbInfo.MON_SIMYMD_2 = strMonSimYmd Then
                    intKeikaTuki = 2
                ElseIf typHanbInfo.MON_SIMYMD_3 = strMonSimYmd Then
                    intKeikaTuki = 3
                ElseIf typHanbInfo.MON_SIMYMD_4 = strMonSimYmd Then
                    intKeikaTuki = 4
                ElseIf typHanbInfo.MON_SIMYMD_5 = strMonSimYmd Then
                    intKeikaTuki = 5
                ElseIf typHanbInfo.MON_SIMYMD_6 = strMonSimYmd Then
                    intKeikaTuki = 6
                ElseIf typHanbInfo.MON_SIMYMD_7 = strMonSimYmd Then
                    intKeikaTuki = 7
                ElseIf typHanbInfo.MON_SIMYMD_8 = strMonSimYmd Then
                    intKeikaTuki = 8
                ElseIf typHanbInfo.MON_SIMYMD_9 = strMonSimYmd Then
                    intKeikaTuki = 9
                ElseIf typHanbInfo.MON_SIMYMD_10 = strMonSimYmd Then
                    intKeikaTuki = 10
                ElseIf typHanbInfo.MON_SIMYMD_11 = strMonSimYmd Then
                    intKeikaTuki = 11
                Else
                    ' Any closing date that matches none of the first eleven becomes month 12,
                    ' including one that differs only in format.
                    intKeikaTuki = 12
                End If

            End If


            '       採番処理(採番範囲・連番取得)
            Select Case PO_SaibanHou
                ' Input numbering takes the document number from the user, so 0 is returned and
                ' the child table is not touched. Because 0 cannot exceed a positive MAX_NO, the
                ' range check below does not reject it.
                Case FKDef.genmSaibanHou.Nyuryoku
                    '       [入力連番]の場合数をセット
                    PO_DenNo = 0

                ' Monthly and annual numbering share one child row keyed by category, settlement
                ' date and company; intKeikaTuki decides which column of that row is read and
                ' written.
                Case FKDef.genmSaibanHou.Tuki, FKDef.genmSaibanHou.Nen
                    '       採番管理子マスタ読込（期間 = 月次または年次）
                    intRtn = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, PI_Update, _
                                                    intKeikaTuki, PO_DenNo, PO_ErrMsg)
                    ' Status 15 is let through here, because a missing child row for a new
                    ' settlement period is created below. Every other failure ends the call.
                    If (intRtn <> 0) And (intRtn <> 15) Then
                        If intRtn = -25 Then
                            PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                        "（採番管理子マスタ）"
                        End If
                        GoTo Proc_End
                    End If

                    ' No child row exists yet for this category and settlement date. The reader's
                    ' "no record" message is cleared so it does not leak into a successful result.
                    If intRtn = 15 Then
                        '       KEYに該当する採番管理子マスタが無い場合
                        PO_ErrMsg = ""

                        ' The row is created only when committing. The insert helper receives only
                        ' the settlement date, so the re-read below must find the row for
                        ' PI_DenBnrCd, or the call fails.
                        If PI_Update = True Then
                            '       採番管理子マスタ追加
                            intRtn = FK01_Insert_C04_SAIBANKO(strKessanYmd, PO_ErrMsg)
                            If intRtn <> 0 Then
                                PO_ErrMsg = "採番管理子マスタの追加に失敗しました。"
                                GoTo Proc_End
                            End If

                            '       採番管理子マスタ読込
                            intRtn = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, PI_Update, _
                                                            intKeikaTuki, PO_DenNo, PO_ErrMsg)
                            ' Re-reading after the insert takes the starting value from the new
                            ' row and, since PI_Update is True here, locks it with UPDLOCK before
                            ' it is incremented.
                            If intRtn <> 0 Then
                                PO_ErrMsg = "追加した採番管理子マスタの読み込みに失敗しました。"
                                GoTo Proc_End
                            End If
                        Else
                            '採番管理子マスタが登録されていない場合、PO_DenNoは加算する前のものにし
                            '採番管理子マスタへの更新処理をしてはいけない
                            PO_DenNo = 1
                            ' In a preview with no child row, 1 is reported as the first number of
                            ' the period and the call returns success at once. The range check and
                            ' the parent update are skipped on this path.
                            FuncRtn = 0
                            GoTo Proc_End
                        End If

                    End If

                    ' Worked example: a stored TUKI_NO_5 of 41 gives 42, which is returned and,
                    ' when committing, written back to the same column.
                    PO_DenNo = PO_DenNo + 1

                    ' 2008.03.05 Add Start ------------------------------*
                    If PI_Update = True Then
                        '       採番管理子マスタ更新
                        intRtn = FK01_Update_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, intKeikaTuki, _
                                                            PO_DenNo, PO_ErrMsg)

                        ' The child update runs before the range check. A number that is then
                        ' rejected for passing MAX_NO has already been written to the child table,
                        ' because the parent update is the only write skipped.
                        If intRtn <> 0 Then
                            If intRtn = -25 Then
                                PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                            "（採番管理子マスタ）"

                            End If
                            GoTo Proc_End
                        End If
                    End If
                    ' 2008.03.05 Add End --------------------------------*

                Case FKDef.genmSaibanHou.EikyuRenban
                    ' Perpetual numbering continues the parent's EIQ_NO; for example, 1000 becomes
                    ' 1001. It is stored by the parent update together with the data number.
                    lngMaxDenNo = lngMaxDenNo + 1
                    PO_DenNo = lngMaxDenNo

                ' Any other SAIBANHOU value stored in the parent row ends the call with -255.
                Case Else
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（採番管理親マスタの採番方法の設定が不正です。）"
                    GoTo Proc_End
            End Select

            '       採番範囲はNULLでもよいのでチェック
            If PO_MaxNo <> 0 Then
                ' Example: with MAX_NO 9999 and a stored DATA_NO of 9999, the new data number
                ' 10000 is rejected with -150 and the parent row is not written.
                If PO_DataNo > PO_MaxNo Then
                    FuncRtn = -150
                    PO_ErrMsg = "伝票分類＝ " & strDenBnrNm & " のデータNoが、" & vbCrLf & _
                                "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf & _
                                "（データNoはシステム内部で個々の伝票を識別するために割り振る" & vbCrLf & _
                                "　連番で伝票Noとは異なります。）" & vbCrLf & _
                                vbCrLf & _
                                "システム担当者に連絡して下さい。"
                    GoTo Proc_End
                End If
                If PO_DenNo > PO_MaxNo Then
                    FuncRtn = -150
                    ' The label names the numbering method in the message. Case Else covers
                    ' EikyuRenban; input numbering cannot get here because its number is 0.
                    Dim strKb As String
                    Select Case PO_SaibanHou
                        Case FKDef.genmSaibanHou.Tuki
                            strKb = "月次連番"
                        Case FKDef.genmSaibanHou.Nen
                            strKb = "年次連番"
                        Case Else
                            strKb = "永久連番"
                    End Select
                    PO_ErrMsg = "伝票分類＝ " & strDenBnrNm & " の伝票No（" & strKb & "）が、" & vbCrLf & _
                                "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                "これ以上データを登録することができなくなりました。" & vbCrLf & _
                                vbCrLf & _
                                "採番管理登録で、伝票分類＝ " & strDenBnrNm & " の" & strKb & "を" & vbCrLf & _
                                "修正（巻き戻し）すれば、引き続きデータの登録を行えるように" & vbCrLf & _
                                "なりますが、その場合、伝票Noが不連続になります。" & vbCrLf
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "不明な場合はシステム担当者に連絡して下さい。"
                    GoTo Proc_End
                End If
            End If

            ' The parent row is written last, after all checks. It stores the new data number and
            ' lngMaxDenNo, which is unchanged unless the method is perpetual.
            If PI_Update = True Then
                '       採番管理親マスタ更新
                intRtn = FK01_Update_C03_SAIBANOYA(PI_DenBnrCd, PO_DataNo, lngMaxDenNo, PO_ErrMsg)
                If intRtn <> 0 Then
                    If intRtn = -25 Then
                        PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                    "（採番管理親マスタ）"
                    End If
                    GoTo Proc_End
                End If
            End If

            ' Success is set only after every step, including the optional parent update, has
            ' completed.
            FuncRtn = 0


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' function and its module. The return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

' Shared exit for every path. Leaving the Try block by GoTo is allowed, and any Finally on that
' route still runs.
Proc_End:

        Return FuncRtn

    End Function

    ' ******************************************************************************
    '   機能　　：採番処理(A-0205)から移管した処理一覧
    '               (採番処理・受取事務用)
    '   事実　　：PI_DenBnrCd       ：伝票分類コード(渡り)
    '             PI_IsGetNewDataNo：データＮｏを採番するか否か(T/F)
    '             PI_IsGetNewDenNo： 伝票Ｎｏを採番するか否か(T/F)
    '               PI_DenYmd        ：伝票日付(2016/01/01)
    '   説明　　：
    '   備考　　：
    ' ******************************************************************************

    ''' <summary>
    ''' 採番処理(採番範囲・連番取得)
    ''' </summary>
    ''' <param name="PI_Update">(IN)採番管理用マスタの更新　True：する</param>
    ''' <param name="PI_DenBnrCd">(IN)伝票分類コード</param>
    ''' <param name="PI_IsGetNewDataNo">(IN)データＮｏを採番するか否か(T/F)</param>
    ''' <param name="PI_IsGetNewDenNo">(IN) 伝票Ｎｏを採番するか否か(T/F)</param>
    ''' <param name="PI_DenYmd">(IN)伝票日付(2016/01/01)</param>
    ''' <param name="PO_SaibanHou">(OUT)採番方法</param>
    ''' <param name="PO_DataNo">(OUT)データNo</param>
    ''' <param name="PO_DenNo">(OUT)伝票No</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PO_MinNo">(OUT・任意)採番範囲下限</param>
    ''' <param name="PO_MaxNo">(OUT・任意)採番範囲上限</param>
    ''' <returns>処理結果(0:成功 0以外:失敗)</returns>
    Public Function FK01_GetSaiban_JyuHtu( _
            ByVal PI_Update As Boolean, _
            ByVal PI_DenBnrCd As String, _
            ByVal PI_IsGetNewDataNo As Boolean, _
            ByVal PI_IsGetNewDenNo As Boolean, _
            ByVal PI_DenYmd As String, _
            ByRef PO_SaibanHou As FKDef.genmSaibanHou, _
            ByRef PO_DataNo As Integer, _
            ByRef PO_DenNo As Integer, _
            ByRef PO_ErrMsg As String, _
        Optional ByRef PO_MinNo As Integer = 0, _
        Optional ByRef PO_MaxNo As Integer = 0) As Integer

        ' Receives each helper's status, with the same codes as in FK01_GetSaiban.
        Dim intRtn As Integer                       'sub戻り値
        Dim typHanbInfo As New gtypHanbInfo
        ' Stays 0 unless monthly numbering sets it, and 0 selects NEN_NO in the child reader.
        Dim intKeikaTuki As Integer = 0

        ' Read from the parent row but not used in this function's messages, which show the
        ' category code instead.
        Dim strDenBnrNm As String = ""      '伝票分類名称(出力)

        Dim strKessanYmd As String     '決算年月日(2016/12/31)
        Dim strMonSimYmd As String     '月次決算締日(2016/1/1)

        Dim lngMaxDenNo As Integer     'APPLICATION ATTRIBUTE(採番管理マス Ｄ－－０００伝票Ｎｏ)
        ' Every failure path that does not set -150 returns this -255, as in FK01_GetSaiban.
        Dim FuncRtn As Integer = -255 ' 戻り値(初期値異常)
        Try

            PO_SaibanHou = Nothing
            PO_DataNo = Nothing
            PO_DenNo = Nothing
            PO_ErrMsg = ""

            PO_MinNo = Nothing
            PO_MaxNo = Nothing

            strKessanYmd = ""
            strMonSimYmd = ""

            ' 2007.05.25 ADD ST -------------------------------------------------------------- *
            If PI_Update = True Then
                ' A commit must ask for at least one number. With PI_Update False, both flags may
                ' be False, and the call then only reads and reports the stored values.
                If PI_IsGetNewDataNo = False And PI_IsGetNewDenNo = False Then
                    PO_ErrMsg = "FK01_GetSaiban_Jyu 呼び出し引数が不正です。" & vbCrLf & _
                                "（PI_IsGetNewDataNo＝" & PI_IsGetNewDataNo & "、PI_IsGetNewDenNo＝" & PI_IsGetNewDenNo & "）"
                    GoTo Proc_End
                End If
            End If
            ' 2007.05.25 ADD ED --------------------------------------------------------------- *


            '       # データＮｏ、伝票Ｎｏの採番 #
            '        ・採番管理親マスタ（以下”マスタ”）読込
            '           （伝票分類名称）、採番方法
            '           採番方法="月次連番"であれば月次決算実施日を別のマスタから読み込み
            '           「2016/05/29」のような期間を「5」に変換
            '        ・データNoと、上記期間の伝票Noをマスタから読み込んで１加算→更新
            '           期間は決算年月日基準（Ｃ０１採番管理マスタ）


            '       決算年月日の算出
            intRtn = FK01_CalcKessanYmd(PI_DenYmd, strKessanYmd)
            If intRtn <> 0 Then
                PO_ErrMsg = "決算年月日の算出に失敗しました"
                GoTo Proc_End
            End If

            '       販売情報マスタ追加
            intRtn = FK01_Insert_C02_HANB_NDO(strKessanYmd, PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo Proc_End
            End If

            '       採番管理親マスタ読込
            intRtn = FK01_Read_C03_SAIBANOYA(PI_DenBnrCd, PI_Update, _
                                            strDenBnrNm, PO_SaibanHou, PO_DataNo, lngMaxDenNo, _
                                            PO_ErrMsg, PO_MinNo, PO_MaxNo)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（採番管理親マスタのデータが不足しています。）"
                ElseIf intRtn = -25 Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                "（採番管理親マスタ）"
                End If
                GoTo Proc_End
            End If

            ' When the data number is not requested, PO_DataNo returns the stored DATA_NO
            ' unchanged, and a later parent update writes that same value back.
            If PI_IsGetNewDataNo = True Then
                PO_DataNo = PO_DataNo + 1 ' データNoの採番
            End If

            '       月次締切日の算出(肩月処理期)
            If PO_SaibanHou = FKDef.genmSaibanHou.Tuki Then
                ' 月次決算実施日の場合

                ' 2011.09.07 観月対応
                intRtn = FK01_CalcMonSimYmd(PI_DenYmd, strMonSimYmd)
                ' The month index is worked out for monthly numbering even when no document number
                ' is requested, so a failure here still ends the call.
                If intRtn <> 0 Then
                    PO_ErrMsg = "月次締切日の算出に失敗しました"
                    GoTo Proc_End
                End If

                typHanbInfo.Initialize()
                intRtn = FK01_GetHanbInfo(strKessanYmd, typHanbInfo, PO_ErrMsg)

                If intRtn <> 0 Then
                    GoTo Proc_End
                End If

                ' 決算年月日から決算（年処理締め）設定を引き当て または　発行日付から決算設定を引き当て('16/02/15)
                ' 決算設定にもとづく経過月次数を求める
                Select Case strMonSimYmd
                    ' A Select Case with non-constant Case values tests them in order and takes
                    ' the first match, which gives the same index as the If chain in
                    ' FK01_GetSaiban.
                    Case typHanbInfo.MON_SIMYMD_1
                        intKeikaTuki = 1
                    Case typHanbInfo.MON_SIMYMD_2
                        intKeikaTuki = 2
                    Case typHanbInfo.MON_SIMYMD_3
                        intKeikaTuki = 3
                    Case typHanbInfo.MON_SIMYMD_4
                        intKeikaTuki = 4
                    Case typHanbInfo.MON_SIMYMD_5
                        intKeikaTuki = 5
                    Case typHanbInfo.MON_SIMYMD_6
                        intKeikaTuki = 6
                    Case typHanbInfo.MON_SIMYMD_7
                        intKeikaTuki = 7
                    Case typHanbInfo.MON_SIMYMD_8
                        intKeikaTuki = 8
                    Case typHanbInfo.MON_SIMYMD_9
                        intKeikaTuki = 9
                    Case typHanbInfo.MON_SIMYMD_10
                        intKeikaTuki = 10
                    Case typHanbInfo.MON_SIMYMD_11
                        intKeikaTuki = 11
                    Case Else
                        ' A closing date that matches none of the first eleven dates becomes month
                        ' 12.
                        intKeikaTuki = 12
                End Select

            End If

            ' When the document number is not requested, PO_DenNo keeps the 0 set at the start and
            ' the child table is neither read nor written.
            If PI_IsGetNewDenNo = True Then
                '       採番処理(採番範囲・連番取得)
                Select Case PO_SaibanHou
                    Case FKDef.genmSaibanHou.Nyuryoku
                        '       [入力連番]の場合数をセット
                        PO_DenNo = 0

                    Case FKDef.genmSaibanHou.Tuki, FKDef.genmSaibanHou.Nen
                        '       採番管理子マスタ読込（期間 = 月次または年次）
                        intRtn = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, PI_Update, _
                                                        intKeikaTuki, PO_DenNo, PO_ErrMsg)
                        ' Status 15 is let through so a missing child row can be created below;
                        ' other failures end the call.
                        If (intRtn <> 0) And (intRtn <> 15) Then
                            If intRtn = -25 Then
                                PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                            "（採番管理子マスタ）"
                            End If
                            GoTo Proc_End
                        End If

                        ' The "no record" message from the reader is cleared before creating the
                        ' row or returning the preview value.
                        If intRtn = 15 Then
                            '       KEYに該当する採番管理子マスタが無い場合
                            PO_ErrMsg = ""

                            ' The row is created and then re-read with the lock only when
                            ' committing.
                            If PI_Update = True Then
                                '       採番管理子マスタ追加
                                intRtn = FK01_Insert_C04_SAIBANKO(strKessanYmd, PO_ErrMsg)
                                If intRtn <> 0 Then
                                    PO_ErrMsg = "採番管理子マスタの追加に失敗しました。"
                                    GoTo Proc_End
                                End If

                                '       採番管理子マスタ読込
                                intRtn = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, PI_Update, _
                                                                intKeikaTuki, PO_DenNo, PO_ErrMsg)
                                ' Re-reading the new row supplies the starting value that is
                                ' incremented below.
                                If intRtn <> 0 Then
                                    PO_ErrMsg = "追加した採番管理子マスタの読み込みに失敗しました。"
                                    GoTo Proc_End
                                End If
                            Else
                                '採番管理子マスタが登録されていない場合、PO_DenNoは加算する前のものにし
                                '採番管理子マスタへの更新処理をしてはいけない
                                PO_DenNo = 1
                                ' In a preview with no child row, 1 is returned with success at
                                ' once, skipping the range check.
                                FuncRtn = 0
                                GoTo Proc_End
                            End If

                        End If

                        ' Example: a stored NEN_NO of 7 gives document number 8 for annual
                        ' numbering.
                        PO_DenNo = PO_DenNo + 1


                        If PI_Update = True Then
                            '       採番管理子マスタ更新
                            intRtn = FK01_Update_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, intKeikaTuki, _
                                                                PO_DenNo, PO_ErrMsg)

                            ' The child update happens before the range check, so a document
                            ' number that is later rejected has already been stored.
                            If intRtn <> 0 Then
                                If intRtn = -25 Then
                                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                                "（採番管理子マスタ）"
                                End If
                                GoTo Proc_End
                            End If
                        End If

                    Case FKDef.genmSaibanHou.EikyuRenban
                        ' The perpetual serial is incremented only when a document number is
                        ' requested; the parent update then stores it.
                        lngMaxDenNo = lngMaxDenNo + 1
                        PO_DenNo = lngMaxDenNo

                    Case Else
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                    "（採番管理親マスタの採番方法の設定が不正です。）"
                        GoTo Proc_End
                End Select
            End If

            '       採番範囲はNULLでもよいのでチェック
            If PO_MaxNo <> 0 Then
                ' Each number is checked against MAX_NO only if it was requested, so an
                ' unrequested stored value cannot cause -150.
                If PI_IsGetNewDataNo = True Then
                    If PO_DataNo > PO_MaxNo Then
                        FuncRtn = -150
                        PO_ErrMsg = "伝票分類コード＝ " & PI_DenBnrCd & " のデータNoが、" & vbCrLf & _
                                    "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                    "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf & _
                                    "（データNoはシステム内部で個々の伝票を識別するために割り振る" & vbCrLf & _
                                    "　連番で伝票Noとは異なります。）" & vbCrLf & _
                                    vbCrLf & _
                                    "システム担当者に連絡して下さい。"
                        GoTo Proc_End
                    End If
                End If
                If PI_IsGetNewDenNo = True Then
                    ' Input numbering gives 0 here, so it does not exceed a positive MAX_NO.
                    If PO_DenNo > PO_MaxNo Then
                        FuncRtn = -150
                        Dim strKb As String
                        Select Case PO_SaibanHou
                            Case FKDef.genmSaibanHou.Tuki
                                strKb = "月次連番"
                            Case FKDef.genmSaibanHou.Nen
                                strKb = "年次連番"
                            Case Else
                                strKb = "永久連番"
                        End Select
                        PO_ErrMsg = "伝票分類コード＝ " & PI_DenBnrCd & " の伝票No（" & strKb & "）が、" & vbCrLf & _
                                    "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                    "これ以上データを登録することができなくなりました。" & vbCrLf & _
                                    vbCrLf & _
                                    "採番管理登録で、伝票分類コード＝ " & PI_DenBnrCd & " の" & strKb & "を" & vbCrLf & _
                                    "修正（巻き戻し）すれば、引き続きデータの登録を行えるように" & vbCrLf & _
                                    "なりますが、その場合、伝票Noが不連続になります。" & vbCrLf
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                    "不明な場合はシステム担当者に連絡して下さい。"
                        GoTo Proc_End
                    End If
                End If
            End If

            ' The parent row is written only if the data number was requested or a perpetual
            ' document number was taken. For example, a monthly document number alone changes only
            ' the child row.
            If PI_Update = True Then
                '2007 5/25 ADD ST ------------------------------------------- *
                If PI_IsGetNewDataNo = True OrElse _
                                (PI_IsGetNewDenNo = True And PO_SaibanHou = FKDef.genmSaibanHou.EikyuRenban) Then
                    '①データNoを採番する場合 又は 伝票Noは採番するが、採番方法が永久連番の場合は採番管理親マスタの更新を行う
                    '②担当者の伝票Noを採番しなくても良い場合は採番管理親マスタの更新行わない）
                    ' 2007 5/25 ADD ED ------------------------------------------- *
                    '       採番管理親マスタ更新
                    intRtn = FK01_Update_C03_SAIBANOYA(PI_DenBnrCd, PO_DataNo, lngMaxDenNo, PO_ErrMsg)
                    ' A failed parent update ends the call with -255 after any child update has
                    ' already run.
                    If intRtn <> 0 Then
                        If intRtn = -25 Then
                            PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                        "（採番管理親マスタ）"
                        End If
                        GoTo Proc_End
                    End If
                End If
            End If

            FuncRtn = 0


        Catch ex As Exception
            ' The message names this function through frame 0 of a fresh stack trace, and the
            ' return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

' Common exit for every path, whether it returns success, -150 or -255.
Proc_End:
        Return FuncRtn

    End Function

    ' ******************************************************************************
    '   機能　　：採番処理(A-0205)から移管した処理一覧
    '               (採番範囲・連番取得)
    '   事実　　：PI_IsGet           ：新規採番する場合（TRUE）
    '               PI_DenBnrCd       ：伝票分類コード(渡り)
    '               PI_DenYmd        ：伝票日付(2016/01/01)
    '   説明　　：
    '   備考　　：
    ' ******************************************************************************

    ''' <summary>
    ''' 採番処理(採番範囲・連番取得)
    ''' </summary>
    ''' <param name="PI_Update">(IN)採番管理用マスタの更新　True：する</param>
    ''' <param name="PI_DenBnrCd">(IN)伝票分類コード</param>
    ''' <param name="PO_SaibanHou">(OUT)採番方法</param>
    ''' <param name="PO_DataNo">(OUT)データNo</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PO_MinNo">(OUT・任意)採番範囲下限</param>
    ''' <param name="PO_MaxNo">(OUT・任意)採番範囲上限</param>
    ''' <returns>処理結果(0:成功 0以外:失敗)</returns>
    Public Function FK01_GetSaiban_Oya( _
            ByVal PI_Update As Boolean, _
            ByVal PI_DenBnrCd As String, _
            ByRef PO_SaibanHou As FKDef.genmSaibanHou, _
            ByRef PO_DataNo As Integer, _
            ByRef PO_ErrMsg As String, _
        Optional ByRef PO_MinNo As Integer = 0, _
        Optional ByRef PO_MaxNo As Integer = 0) As Integer

        ' Holds the status from the parent reader or updater.
        Dim intRtn As Integer                       'sub戻り値

        ' Filled by the parent read and shown in the overflow messages.
        Dim strDenBnrNm As String = ""      '伝票分類名称

        ' Holds the perpetual serial EIQ_NO as read. It is not incremented here, and the parent
        ' update writes it back unchanged.
        Dim lngMaxDenNo As Integer     'APPLICATION ATTRIBUTE(採番管理マス Ｄ－－０００伝票Ｎｏ)
        ' Failure paths that do not set -150 return this -255.
        Dim FuncRtn As Integer = -255 ' 戻り値(初期値異常)
        Try

            ' This variant works only on the parent row, so there is no settlement date, child row
            ' or document number.
            PO_SaibanHou = Nothing
            PO_DataNo = Nothing
            PO_ErrMsg = ""

            PO_MinNo = Nothing
            PO_MaxNo = Nothing


            '       # データＮｏ、伝票Ｎｏの採番 #
            '        ・採番管理親マスタ（以下”マスタ”）読込
            '           （伝票分類名称）、採番方法
            '           採番方法="月次連番"であれば月次決算実施日を別のマスタから読み込み
            '           「2016/05/29」のような期間を「5」に変換
            '        ・データNoと、上記期間の伝票Noをマスタから読み込んで１加算→更新
            '           期間は決算年月日基準（Ｃ０１採番管理マスタ）

            '       採番管理親マスタ読込
            intRtn = FK01_Read_C03_SAIBANOYA(PI_DenBnrCd, PI_Update, _
                                            strDenBnrNm, PO_SaibanHou, PO_DataNo, lngMaxDenNo, _
                                            PO_ErrMsg, PO_MinNo, PO_MaxNo)
            ' Same mapping as the other entry points: 15 is a missing parent row and -25 is a lock
            ' error, but the caller still receives -255.
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（採番管理親マスタのデータが不足しています。）"
                ElseIf intRtn = -25 Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                "（採番管理親マスタ）"
                End If
                GoTo Proc_End
            End If

            ' Example: a stored DATA_NO of 120 returns 121, which is stored only when PI_Update is
            ' True.
            PO_DataNo = PO_DataNo + 1 ' データNoの採番

            '       採番範囲はNULLでもよいのでチェック
            If PO_MaxNo <> 0 Then
                ' The range check is skipped when MAX_NO is null or 0, which the reader reports as
                ' 0.
                If PO_DataNo > PO_MaxNo Then
                    FuncRtn = -150
                    PO_ErrMsg = "伝票分類＝ " & strDenBnrNm & " のデータNoが、" & vbCrLf & _
                                "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf & _
                                "（データNoはシステム内部で個々の伝票を識別するために割り振る" & vbCrLf & _
                                "　連番で伝票Noとは異なります。）" & vbCrLf & _
                                vbCrLf & _
                                "システム担当者に連絡して下さい。"
                    GoTo Proc_End
                End If
                ' The stored perpetual serial is checked as read, without being incremented. For
                ' example, EIQ_NO 9999 with MAX_NO 9999 passes, while 10000 is rejected.
                If lngMaxDenNo > PO_MaxNo Then
                    FuncRtn = -150
                    PO_ErrMsg = "伝票分類＝ " & strDenBnrNm & " の伝票No（永久連番）が、" & vbCrLf & _
                                "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                "これ以上データを登録することができなくなりました。" & vbCrLf & _
                                vbCrLf & _
                                "採番管理登録で、伝票分類＝ " & strDenBnrNm & " の永久連番を" & vbCrLf & _
                                "修正（巻き戻し）すれば、引き続きデータの登録を行えるように" & vbCrLf & _
                                "なりますが、その場合、伝票Noが不連続になります。" & vbCrLf
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "不明な場合はシステム担当者に連絡して下さい。"
                    GoTo Proc_End
                End If
            End If

            ' Stores the new data number together with the unchanged perpetual serial.
            If PI_Update = True Then
                '       採番管理親マスタ更新
                intRtn = FK01_Update_C03_SAIBANOYA(PI_DenBnrCd, PO_DataNo, lngMaxDenNo, PO_ErrMsg)
                If intRtn <> 0 Then
                    If intRtn = -25 Then
                        PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                    "（採番管理親マスタ）"
                    End If
                    GoTo Proc_End
                End If
            End If

            ' Success is returned only after the optional update has completed.
            FuncRtn = 0

        Catch ex As Exception
            ' The message names this function; the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

' Common exit label for every path.
Proc_End:

        Return FuncRtn

    End Function

    ' ******************************************************************************
    '   機能　　：採番処理（採番範囲・連番取得のサブルーチン)
    '               採番管理親マスタ読込
    '   事実　　：PI_DenBnrCd       ：伝票分類コード(渡り)
    '             ：PI_Lock ： 排他指定（TRUE：あり）
    '             PO_DenBnrNm    ：伝票分類名称(出力)
    '             PO_SaibanHou   ：採番方法(出力)
    '             PO_DataNo      ：データＮｏ(出力)
    '             PO_EiqNo       ：永久連番(出力)
    '             PO_MinNo       ：採番範囲下限(出力)
    '             PO_MaxNo       ：採番範囲上限(出力)
    '             PO_ErrMsg          ：エラーメッセージ
    '   説明　　：
    '   備考　　：
    '             採番管理親マスタ(Ｃ０３採番管理マスタ)
    '             から該当の「伝票分類マスタ」を読み込み、
    '             伝票分類名称・採番方法・データＮｏ・永久連番を戻す
    '  
    ' ******************************************************************************
    Private Function FK01_Read_C03_SAIBANOYA( _
    ByVal PI_DenBnrCd As String, _
    ByVal PI_Lock As Boolean, _
    ByRef PO_DenBnrNm As String, _
    ByRef PO_SaibanHou As FKDef.genmSaibanHou, _
    ByRef PO_DataNo As Integer, _
    ByRef PO_EiqNo As Integer, _
    ByRef PO_ErrMsg As String, _
    Optional ByRef PO_MinNo As Integer = 0, _
    Optional ByRef PO_MaxNo As Integer = 0) _
    As Integer

        ' Declared outside the Try so that the Finally block can dispose it on every exit route.
        Dim ds As DataSet = Nothing
        Dim SQLSTR As String                    'SQL文字列格納
        Dim cls_DB As Com01Def.Com01Err        'DBアクセスの成否

        ' Stays -255 for any read failure other than a missing row or a lock error.
        Dim FuncRtn As Integer = -255 ' 戻り値(初期値異常)

        Try

            ' Outputs are cleared first, so any failure returns an empty name and 0 numbers,
            ' except where a Catch occurs partway through the assignments.
            PO_DenBnrNm = ""
            PO_SaibanHou = Nothing
            PO_DataNo = Nothing
            PO_EiqNo = Nothing
            PO_ErrMsg = ""

            PO_MinNo = Nothing
            PO_MaxNo = Nothing

            SQLSTR = ""
            ' The query is built as text; single quotes in values are doubled so each value stays
            ' inside its string literal.
            SQLSTR = SQLSTR & "SELECT"
            SQLSTR = SQLSTR & " A.DEN_BNR_NM, A.SAIBANHOU, A.DATA_NO, A.EIQ_NO, A.MIN_NO, A.MAX_NO "
            SQLSTR = SQLSTR & "FROM"
            SQLSTR = SQLSTR & " C03_SAIBANOYA AS A "
            ' PI_Lock receives the caller's PI_Update, so only committing calls request UPDLOCK.
            ' The lock lasts until the surrounding transaction ends, which keeps two committing
            ' callers from reading the same DATA_NO or EIQ_NO inside one transaction.
            If PI_Lock = True Then
                '  排他指定があるとき
                SQLSTR = SQLSTR & "WITH (UPDLOCK) "
            End If

            SQLSTR = SQLSTR & "WHERE"
            SQLSTR = SQLSTR & " A.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            ' The company code from gstrKaiCd limits the row to the current company, so the same
            ' category code can exist for other companies.
            SQLSTR = SQLSTR & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            ' ExecuteAdapter fills ds and returns a Com01Err status; here Inv is treated as "no
            ' matching row" and LockErr as a lock failure.
            cls_DB = gcnnMain.ExecuteAdapter(SQLSTR, ds, "")

            ' Any nonzero status counts as failure; only Inv and LockErr are given their own
            ' return codes.
            If cls_DB <> 0 Then
                If cls_DB = Com01Def.Com01Err.Inv Then
                    FuncRtn = 15
                    PO_ErrMsg = "該当レコードなし"
                ElseIf cls_DB = Com01Def.Com01Err.LockErr Then
                    FuncRtn = -25
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "採番管理親マスタの読み込みに失敗しました。"
                End If
                GoTo Proc_End
            End If

            ' Only the first row is used. The name is trimmed of padding, and a null name makes
            ' CStr throw, which lands in the Catch with -255.
            PO_DenBnrNm = CStr(ds.Tables(0).Rows(0).Item("DEN_BNR_NM")).Trim
            ' The stored number is cast directly to the enum, so a value outside its members
            ' reaches the caller's Case Else.
            PO_SaibanHou = CType(ds.Tables(0).Rows(0).Item("SAIBANHOU"), FKDef.genmSaibanHou)
            ' With Option Strict Off, DATA_NO and EIQ_NO convert implicitly to Integer, and a null
            ' in either raises an exception that returns -255.
            PO_DataNo = ds.Tables(0).Rows(0).Item("DATA_NO")
            PO_EiqNo = ds.Tables(0).Rows(0).Item("EIQ_NO")
            ' A null MIN_NO or MAX_NO leaves 0, which the callers read as "no limit".
            If Not IsDBNull(ds.Tables(0).Rows(0).Item("MIN_NO")) Then PO_MinNo = ds.Tables(0).Rows(0).Item("MIN_NO")
            If Not IsDBNull(ds.Tables(0).Rows(0).Item("MAX_NO")) Then PO_MaxNo = ds.Tables(0).Rows(0).Item("MAX_NO")

            ' Setting ds to Nothing after Dispose keeps the Finally block from disposing it a
            ' second time.
            ds.Dispose()
            ds = Nothing
            FuncRtn = 0

        Catch ex As Exception
            ' The message names this reader; the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            ' メモリリークしてしまうため、DataSetのDisposeを行う
            Try
                ' Finally also runs when the Try is left by the GoTo above, so the DataSet is
                ' disposed on the failure paths as well. Errors while disposing are ignored.
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
                ' 何もしない
            End Try
        End Try

' Shared exit for every path of the parent reader.
Proc_End:

        Return FuncRtn

    End Function

    ' ******************************************************************************
    '   機能　　：採番処理（採番範囲・連番取得のサブルーチン)
    '               採番管理子マスタ読込
    '   事実　　：PI_Lock ： 排他指定（TRUE：あり）
    '   説明　　：
    '   備考　　：
    ' ******************************************************************************
    Private Function FK01_Read_C04_SAIBANKO( _
        ByVal PI_DenBnrCd As String, _
        ByVal PI_SetlYmd As String, _
        ByVal PI_Lock As Boolean, _
        ByVal PI_KeikaTuki As Integer, _
        ByRef PO_DenNo As Integer, _
        ByRef PO_ErrMsg As String) _
    As Integer

        ' Declared outside the Try so that the Finally block can dispose it.
        Dim ds As DataSet = Nothing
        Dim SQLSTR As String                    'SQL文字列格納
        Dim cls_DB As Com01Def.Com01Err        'DBアクセスの成否

        ' Stays -255 for any failure other than a missing row or a lock error.
        Dim FuncRtn As Integer = -255 ' 戻り値(初期値異常)

        Try

            ' Cleared first so a failed read reports 0.
            PO_DenNo = Nothing
            PO_ErrMsg = ""

            SQLSTR = ""
            SQLSTR = SQLSTR & "SELECT"
            ' The month index picks the column. Values 1 to 12 map to TUKI_NO_1 to TUKI_NO_12, and
            ' anything else, including the 0 used for annual numbering, reads NEN_NO. Every choice
            ' is aliased DEN_NO so the result is read the same way.
            Select Case PI_KeikaTuki
                Case 1
                    SQLSTR = SQLSTR & " A.TUKI_NO_1 AS DEN_NO "
                Case 2
                    SQLSTR = SQLSTR & " A.TUKI_NO_2 AS DEN_NO "
                Case 3
                    SQLSTR = SQLSTR & " A.TUKI_NO_3 AS DEN_NO "
                Case 4
                    SQLSTR = SQLSTR & " A.TUKI_NO_4 AS DEN_NO "
                Case 5
                    SQLSTR = SQLSTR & " A.TUKI_NO_5 AS DEN_NO "
                Case 6
                    SQLSTR = SQLSTR & " A.TUKI_NO_6 AS DEN_NO "
                Case 7
                    SQLSTR = SQLSTR & " A.TUKI_NO_7 AS DEN_NO "
                Case 8
                    SQLSTR = SQLSTR & " A.TUKI_NO_8 AS DEN_NO "
                Case 9
                    SQLSTR = SQLSTR & " A.TUKI_NO_9 AS DEN_NO "
                Case 10
                    SQLSTR = SQLSTR & " A.TUKI_NO_10 AS DEN_NO "
                Case 11
                    SQLSTR = SQLSTR & " A.TUKI_NO_11 AS DEN_NO "
                Case 12
                    SQLSTR = SQLSTR & " A.TUKI_NO_12 AS DEN_NO "
                Case Else
                    SQLSTR = SQLSTR & " A.NEN_NO AS DEN_NO "
            End Select

            SQLSTR = SQLSTR & "FROM"
            SQLSTR = SQLSTR & " C04_SAIBANKO AS A "
            ' Lock requested only when committing, so the read, increment and child update within
            ' one transaction use the same value.
            If PI_Lock = True Then
                '  排他指定があるとき
                SQLSTR = SQLSTR & "WITH (UPDLOCK) "
            End If

            SQLSTR = SQLSTR & "WHERE"
            SQLSTR = SQLSTR & " A.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            ' The settlement date from FK01_CalcKessanYmd is matched as a string literal against
            ' SETL_YMD, so its format must agree with the stored key.
            SQLSTR = SQLSTR & " A.SETL_YMD = '" & Replace(PI_SetlYmd, "'", "''") & "' AND"
            SQLSTR = SQLSTR & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            ' Inv is returned as 15, which the callers use to create the child row for a new
            ' period.
            cls_DB = gcnnMain.ExecuteAdapter(SQLSTR, ds, "")

            ' Any nonzero status is a failure; other statuses keep -255 with a read-failure
            ' message.
            If cls_DB <> 0 Then
                If cls_DB = Com01Def.Com01Err.Inv Then
                    FuncRtn = 15
                    PO_ErrMsg = "該当レコードなし"
                ElseIf cls_DB = Com01Def.Com01Err.LockErr Then
                    FuncRtn = -25
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "採番管理子マスタの読み込みに失敗しました。"
                End If
                GoTo Proc_End
            End If

            ' Takes the selected column from the first row. A null value raises an exception that
            ' returns -255.
            PO_DenNo = ds.Tables(0).Rows(0).Item("DEN_NO")

            ' Setting ds to Nothing keeps the Finally block from disposing it twice.
            ds.Dispose()
            ds = Nothing
            FuncRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            ' メモリリークしてしまうため、DataSetのDisposeを行う
            Try
                ' Disposes the DataSet on the failure paths too, because Finally runs when the Try
                ' is left by GoTo. Disposal errors are ignored.
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
                ' 何もしない
            End Try
        End Try

Proc_End:
        ' Returns 0, 15, -25 or -255 to the caller, which decides whether status 15 leads to an
        ' insert.
        Return FuncRtn

    End Function

End Module
