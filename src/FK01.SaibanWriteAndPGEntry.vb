' Maintains numbering and fiscal-year master data and registers running programs so that
' conflicting programs cannot run together, all through SQL built as strings and run on the shared
' connection gcnnMain, with the company code gstrKaiCd and user gstrInpMan taken from module-level
' globals. FK01_Insert_C02_HANB_NDO fills in missing yearly rows of C02_HANB_NDO and calls
' FK01_CalcNenkanMonSimYmd for the twelve monthly closing dates of each new year, while the
' C03/C04 routines copy and update numbering rows per voucher category. FK01_FncEntry_PGID inserts
' a C14_ACTIVE_PG row only when no program listed as conflicting in C13_KINSI_PG is active, and
' asks FK01_GetActiveKinsiPG for the blocking program when the insert adds nothing.
' FK01_FncClear_PGID removes those rows again. Each function starts from -255, sets 0 only on
' success and reports failures through PO_ErrMsg, and 15 marks the conflict cases in the two
' program-entry lookups.
Option Strict On
Option Explicit On

Imports MiteRio.Com01Def
Imports MiteRio.Com06

Partial Public Module FK01

    '== 20191129 ===
    Private Function FK01_Insert_C04_SAIBANKO(ByVal PI_SetlYmd As String, _
                                              ByRef PO_ErrMsg As String _
                                              ) As Integer

        ' Copies every C03_SAIBANOYA row of the current company except voucher category '9' into
        ' C04_SAIBANKO under the given settlement date in one INSERT...SELECT, carrying over each
        ' row's TRK_YMD and MNT_YMD and stamping the current user. The affected-row count is not
        ' checked, so a company with no qualifying parent rows still returns 0.
        Dim strSQL As String
        Dim rec As Integer
        Dim objRet As Com01Err

        ' -255 is the failure code unless a later step sets 0, or -25 for a lock error.
        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "INSERT INTO C04_SAIBANKO ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " DEN_BNR_CD, "
            strSQL = strSQL & " SETL_YMD, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN)  "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " '" & Replace(gstrKaiCd, "'", "''") & "', "
            strSQL = strSQL & " A.DEN_BNR_CD, "
            strSQL = strSQL & " '" & Replace(PI_SetlYmd, "'", "''") & "', "
            strSQL = strSQL & " A.TRK_YMD, "
            strSQL = strSQL & " A.MNT_YMD, "
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C03_SAIBANOYA AS A "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " A.DEN_BNR_CD <> '9' AND "
            strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            objRet = gcnnMain.RunSql(strSQL, rec)

            ' Any non-Ok result fails; only LockErr gets the distinct -25, which lets callers tell
            ' a lock conflict from other database errors.
            If objRet <> Com01Err.Ok Then
                If objRet = Com01Err.LockErr Then
                    RtnInt = -25
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "採番管理子マスタの更新に失敗しました。"
                End If

                Exit Try

            End If

            RtnInt = 0

        Catch ex As Exception

            ' A StackTrace created inside the Catch has this function as frame 0, so the message
            ' appends this module's type and this function's name to the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        FK01_Insert_C04_SAIBANKO = RtnInt

    End Function

    '========================================================================================
    '   機能      :   販売年度マスタの自動登録(C02_HANB_NDO)
    '   返り値    :                           
    '   機能説明  :   
    '   備考      :   
    '========================================================================================
    Private Function FK01_Insert_C02_HANB_NDO(ByVal PI_SetlYmd As String, _
                                             ByRef PO_ErrMsg As String _
                                             ) As Integer

        ' Extends the fiscal-year master C02_HANB_NDO up to the given settlement date. When the
        ' first row returned by FK01_GetHanbInfoAll has an earlier SETL_YMD, it inserts one row
        ' per following year until the generated settlement date is no longer before the input;
        ' otherwise it succeeds only if the input date already exists among the returned rows.
        Dim strSQL As String
        Dim recs As System.Data.DataSet = Nothing
        Dim rec As Integer

        Dim SetlYmd As String
        Dim Kisu As String
        Dim MonSimYmd(11) As String
        Dim MonthEndDate As Date
        Dim BeforeOneYearMonthEndDate As String
        Dim MonApli As String

        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            recs = New System.Data.DataSet

            ' A negative result leaves the helper's message in PO_ErrMsg and this function returns
            ' -255.
            If FK01_GetHanbInfoAll(recs, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '販売年度マスタ最大決算年月日より入力画面の決算年月日の方が後の時は追加する
            If recs.Tables(0).Rows(0).Item("SETL_YMD").ToString < PI_SetlYmd Then

                ' SETL_YMD values are compared as strings, so the order matches date order only
                ' while both sides use the same fixed-width year-month-day layout. The loop is
                ' seeded from the first row's settlement date and period number (KISU) and
                ' advances both by one year per pass.
                SetlYmd = recs.Tables(0).Rows(0).Item("SETL_YMD").ToString
                Kisu = recs.Tables(0).Rows(0).Item("KISU").ToString

                '販売年度マスタ最大決算年月日の次の決算が入力画面の決算年月日と等しくなるまで繰返し
                '入力画面の決算年月日と等しくなるまで繰り返してデータを作成する決算年月日を補てんする
                Do While (SetlYmd < PI_SetlYmd)

                    '決算年月日は次の年の１年後の年月日が決算年月日となる
                    MonthEndDate = Com06_ToDate(Com06_99toDD(SetlYmd), DATESTR_TYPE.YMD)
                    ' The previous settlement date moved forward one year is the candidate for the
                    ' new settlement date; for example 20190331 becomes 20200331.
                    MonthEndDate = DateAdd(DateInterval.Year, 1, MonthEndDate)

                    '入力画面の決算年月日が末日日付決算の場合、末日日付で計数を計算する
                    If gunyKESSAN_MD.Substring(2, 2) = "99" Then
                        '決算年月日が末日日付決算の場合
                        MonApli = Com06_99toDD(MonthEndDate.ToString("yyyyMM99", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                    Else
                        ' A non-month-end settlement keeps the day that the year addition
                        ' produced. In the month-end branch above, the yyyyMM99 format writes the
                        ' literal characters 99 as the day and passes the result to Com06_99toDD,
                        ' so the day is derived again for the new year instead of being taken from
                        ' DateAdd. The choice depends on characters 3 and 4 of the global
                        ' gunyKESSAN_MD, not on the row being extended.
                        MonApli = MonthEndDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                    ' SETL_YMD is stored in the Com06_DDto99 form and TO_YMD uses MonApli as
                    ' computed; the Do While condition compares that stored form against
                    ' PI_SetlYmd.
                    SetlYmd = Com06_DDto99(MonApli)

                    ' KISU is the previous period number plus one; CInt throws on a non-numeric
                    ' value, which ends in the Catch with -255.
                    Kisu = CStr(CInt(Kisu) + 1)

                    '期初日（西暦自）は決算年月日の翌日の1年前の年月日
                    MonthEndDate = DateAdd(DateInterval.Day, 1, Com06_ToDate(MonApli, DATESTR_TYPE.YMD))
                    ' FROM_YMD is the day after the new settlement date, one year earlier:
                    ' 20200331 gives 20200401, then 20190401, which is the day after the previous
                    ' settlement.
                    MonthEndDate = DateAdd(DateInterval.Year, -1, MonthEndDate)
                    BeforeOneYearMonthEndDate = MonthEndDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    '１２ヶ月分の月次締切日を求める
                    If FK01_CalcNenkanMonSimYmd(SetlYmd, BeforeOneYearMonthEndDate, MonSimYmd, PO_ErrMsg) < 0 Then
                        ' When the closing-date calculation fails, rows inserted in earlier passes
                        ' of this loop are not removed here.
                        Exit Try
                    End If

                    'データ追加
                    strSQL = ""
                    ' The twelve MON_SIMYMD_n columns are generated in the same 1-to-12 order as
                    ' the MonSimYmd(0..11) values appended below, so column n receives element
                    ' n-1; empty elements are inserted as empty strings.
                    strSQL = strSQL & "INSERT INTO C02_HANB_NDO ("
                    strSQL = strSQL & " KAISYA_CD, "
                    strSQL = strSQL & " SETL_YMD, KISU, FROM_YMD, TO_YMD, "

                    For rec = 1 To 12
                        strSQL = strSQL & " MON_SIMYMD_" & rec & ", "
                    Next rec

                    strSQL = strSQL & " TRK_YMD, MNT_YMD,"
                    strSQL = strSQL & " INPMAN) VALUES ( "
                    strSQL = strSQL & " '" & Replace(gstrKaiCd, "'", "''") & "', "
                    ' KISU is written without quotes, so it goes in as a number, while the dates
                    ' are quoted strings.
                    strSQL = strSQL & " '" & SetlYmd & "', " & Kisu & ", '" & BeforeOneYearMonthEndDate & "', '" & MonApli & "',"

                    For rec = 0 To 11
                        strSQL = strSQL & " '" & MonSimYmd(rec) & "', "
                    Next rec

                    ' Registration and maintenance dates both come from
                    ' gcnnMain.GetSvrTime(False), which is called separately for each.
                    strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "', '" & gcnnMain.GetSvrTime(False) & "',"
                    strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "') "

                    If gcnnMain.RunSql(strSQL, 0) < 0 Then
                        PO_ErrMsg = "販売年度Mの追加に失敗しました"
                        Exit Try
                    End If

                Loop

            Else

                ' The input is not after the first row's date, so nothing is inserted; an exact
                ' SETL_YMD match in any row counts as success. For example, rows 20210331 and
                ' 20200331 with input 20200331 return 0.
                For rec = 0 To recs.Tables(0).Rows.Count - 1
                    ' 入力された決算年月日がマスタ内にあればエクセルレポートは存在すると判断
                    If recs.Tables(0).Rows(rec).Item("SETL_YMD").ToString = PI_SetlYmd Then
                        RtnInt = 0
                        Exit Try
                    End If
                Next rec

                ' マスタ内に決算年月日が存在しない場合、入力された決算年月日より後の
                ' 決算年月日が最大決算年月日で登録されている場合
                PO_ErrMsg = "販売年度マスタには決算年月日[" & Com06_DayFmt(recs.Tables(0).Rows(recs.Tables(0).Rows.Count - 1).Item("SETL_YMD").ToString) & "]以降のレコードのみ登録されています" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "さかのぼって販売年度マスタを自動登録はできません" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "正しい販売年度マスタを設定するためシステム管理者に連絡してください"

                ' When no row matches, the message reports the last row's settlement date and the
                ' function returns -255, because this code never fills in years before the
                ' existing ones.
                Exit Try

            End If

            RtnInt = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

            Exit Try

        Finally

            ' Dispose errors are swallowed so they cannot replace the return value or the message.
            Try
                If recs IsNot Nothing Then
                    recs.Dispose()
                End If
            Catch exc As Exception
            End Try

        End Try

        FK01_Insert_C02_HANB_NDO = RtnInt

    End Function

    '========================================================================================
    '   機能      :   販売年度開始から終了の１２ヶ月分の月次締切年月日を求める
    '   機能説明  :   年度開始と年度終了日付を基準に月次締切年月日
    '   備考      :
    '========================================================================================
    Public Function FK01_CalcNenkanMonSimYmd(ByVal PI_SetlYmd As String, _
                                             ByVal PI_FromYmd As String, _
                                             ByRef PO_MonSimYmd() As String, _
                                             ByRef PO_ErrMsg As String _
                                   ) As Integer

        ' Fills PO_MonSimYmd with up to twelve monthly closing dates for the year that starts at
        ' PI_FromYmd and ends at PI_SetlYmd. The inputs are checked first (not blank, accepted by
        ' Com06_DDto99, array upper bound exactly 11). All twelve slots are then cleared, and each
        ' slot is filled in order until a computed date passes the settlement date; the later
        ' slots stay empty strings.
        Dim Ymd As String
        Dim MonthEndDay As Date
        Dim MonSimYmd As Date

        Dim Rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            If Trim(PI_SetlYmd) = "" Then
                PO_ErrMsg = "決算年月日が設定されていません"
                Exit Try
            End If

            If Trim(Com06_DDto99(PI_SetlYmd)) = "" Then
                PO_ErrMsg = "決算年月日を日付に変換できません"
                Exit Try
            End If

            If Trim(PI_FromYmd) = "" Then
                PO_ErrMsg = "西暦自年月日が設定されていません"
                Exit Try
            End If

            If Trim(Com06_DDto99(PI_FromYmd)) = "" Then
                PO_ErrMsg = "西暦自年月日を日付に変換できません"
                Exit Try
            End If

            ' The caller must pass an array dimensioned (11), as FK01_Insert_C02_HANB_NDO does.
            If UBound(PO_MonSimYmd) <> 11 Then
                PO_ErrMsg = "月次締切日の配列最大ｲﾝﾃﾞｯｸｽが１１ではありません"
                Exit Try
            End If

            ' Clearing first means unused slots never keep dates from an earlier call.
            PO_MonSimYmd(0) = ""
            PO_MonSimYmd(1) = ""
            PO_MonSimYmd(2) = ""
            PO_MonSimYmd(3) = ""
            PO_MonSimYmd(4) = ""
            PO_MonSimYmd(5) = ""
            PO_MonSimYmd(6) = ""
            PO_MonSimYmd(7) = ""
            PO_MonSimYmd(8) = ""
            PO_MonSimYmd(9) = ""
            PO_MonSimYmd(10) = ""
            PO_MonSimYmd(11) = ""

            '決算年月日が末日日付の場合
            '月次締切日を末日日付で登録する
            For cnt As Integer = 0 To 11

                ' A settlement day of 99 selects the month-end rule and any other day selects the
                ' rule based on the start date. The test looks only at PI_SetlYmd, so all twelve
                ' slots follow the same rule.
                If Right(PI_SetlYmd, 2) = "99" Then

                    '末日日付で算出

                    '該当月１日
                    MonthEndDay = Com06_ToDate(Left(PI_FromYmd, 6) & GC_FAQ_NO_LEVEL_2, DATESTR_TYPE.YMD)

                    '月次締切日（該当月の月末）を求める
                    MonSimYmd = DateAdd(DateInterval.Month, cnt + 1, MonthEndDay)
                    ' Month-end rule: add cnt+1 months to the date built from the start date's
                    ' year and month, step back one day, then convert with Com06_DDto99. With cnt
                    ' 0 and a start in April 2019, if that built date is the 1st, the result is 30
                    ' April.
                    Ymd = Com06_DDto99(DateAdd(DateInterval.Day, -1, MonSimYmd).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))

                Else

                    '日付決算の期初日から求めた月末が決算年月日の「日」より小さい日付のとき（2/27～3/27期初日から求めた月末は3/26）
                    '日付決算の期初日から求めた月末が決算年月日の「日」より同じか大きい日付のとき（2/27～3/28期初日から求めた月末は3/27）

                    '期初日
                    MonthEndDay = Com06_ToDate(PI_FromYmd, DATESTR_TYPE.YMD)

                    '期初日を前月末とする
                    MonthEndDay = DateAdd(DateInterval.Day, -1, MonthEndDay)

                    ' Fixed-day rule: the base is the day before the start date. When the start
                    ' day is greater than the settlement day, slot cnt is the base plus cnt+1
                    ' months; otherwise it is the base plus cnt months. Example: start 20190321
                    ' and settlement 20200320 give base 20190320; since 21 > 20, cnt 0 gives
                    ' 20190420.
                    If Right(PI_FromYmd, 2) > Right(PI_SetlYmd, 2) Then
                        MonSimYmd = DateAdd(DateInterval.Month, cnt + 1, MonthEndDay)
                    Else
                        '期初日前月末が、決算年月日の日と同じ
                        MonSimYmd = DateAdd(DateInterval.Month, cnt, MonthEndDay)
                    End If

                    Ymd = MonSimYmd.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                End If

                ' A date equal to the settlement date is still stored, and the first date beyond
                ' it ends the loop. In the example above, cnt 11 gives 20200320, which equals the
                ' settlement date, so all twelve slots are filled.
                If Ymd > PI_SetlYmd Then
                    Exit For
                End If

                '月次締切日設定
                PO_MonSimYmd(cnt) = Ymd

            Next cnt

            Rtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        FK01_CalcNenkanMonSimYmd = Rtn

    End Function

    '== 20191129 ===
    ''' <summary>　採番管理親マスタの更新処理</summary>
    ''' <param name="PI_DenBnrCd">伝票区分コード</param>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <returns>0:正常終了 Not0:異常</returns>
    Private Function FK01_Update_C03_SAIBANOYA(ByVal PI_DenBnrCd As String, _
                                                ByVal PI_DataNo As Integer, _
                                                ByVal PI_EiqNo As Integer, _
                                                ByRef PO_ErrMsg As String _
                                                   ) As Integer

        ' Writes the latest data number and EIQ number back to the company's C03_SAIBANOYA row for
        ' one voucher category and increments its CNTER. Success needs exactly one affected row: a
        ' missing row (0) or duplicate rows (more than 1) return -255 with the update-failed
        ' message, while a lock error returns -25.
        Dim strSQL As String
        Dim objRet As Com01Err
        Dim rec As Integer

        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE C03_SAIBANOYA "
            strSQL = strSQL & "SET"
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & ","
            strSQL = strSQL & " EIQ_NO = " & PI_EiqNo & ","
            strSQL = strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSQL = strSQL & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "',"
            strSQL = strSQL & " CNTER = CNTER + 1 "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '採番管理親マスタ更新SQL実行
            objRet = gcnnMain.RunSql(strSQL, rec)

            If (objRet <> Com01Err.Ok) Or (rec <> 1) Then
                If objRet = Com01Err.LockErr Then
                    RtnInt = -25
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "採番管理親マスタの更新に失敗しました。"
                End If

                Exit Try

            End If

            RtnInt = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        FK01_Update_C03_SAIBANOYA = RtnInt

    End Function

    ''' <summary>　採番管理子マスタの更新処理(概要データしようでの月別採番の更新)</summary>
    ''' <param name="PI_DenBnrCd">伝票区分コード</param>
    ''' <param name="PI_SetlYmd">決算年月日</param>
    ''' <returns>0:正常終了 Not0:異常</returns>
    ''' <remarks>月別合計書訂正処理で使用</remarks>
    '== 20191129 ===
    Private Function FK01_Update_C04_SAIBANKO(ByVal PI_DenBnrCd As String, _
                                              ByVal PI_SetlYmd As String, _
                                              ByVal PI_KeikaTuki As Integer, _
                                              ByVal PI_DenNo As Integer, _
                                              ByRef PO_ErrMsg As String _
                                                  ) As Integer

        ' Stores PI_DenNo in one counter column of the C04_SAIBANKO row keyed by company, voucher
        ' category and settlement date. PI_KeikaTuki values 1 to 12 pick TUKI_NO_1 to TUKI_NO_12,
        ' so 3 writes TUKI_NO_3; any other value, such as 0 or 13, writes the yearly NEN_NO
        ' instead.
        Dim strSQL As String
        Dim objRet As Com01Err
        Dim rec As Integer

        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE C04_SAIBANKO "
            strSQL = strSQL & "SET"

            Select Case PI_KeikaTuki
                Case 1
                    strSQL = strSQL & " TUKI_NO_1 = " & PI_DenNo & ","
                Case 2
                    strSQL = strSQL & " TUKI_NO_2 = " & PI_DenNo & ","
                Case 3
                    strSQL = strSQL & " TUKI_NO_3 = " & PI_DenNo & ","
                Case 4
                    strSQL = strSQL & " TUKI_NO_4 = " & PI_DenNo & ","
                Case 5
                    strSQL = strSQL & " TUKI_NO_5 = " & PI_DenNo & ","
                Case 6
                    strSQL = strSQL & " TUKI_NO_6 = " & PI_DenNo & ","
                Case 7
                    strSQL = strSQL & " TUKI_NO_7 = " & PI_DenNo & ","
                Case 8
                    strSQL = strSQL & " TUKI_NO_8 = " & PI_DenNo & ","
                Case 9
                    strSQL = strSQL & " TUKI_NO_9 = " & PI_DenNo & ","
                Case 10
                    strSQL = strSQL & " TUKI_NO_10 = " & PI_DenNo & ","
                Case 11
                    strSQL = strSQL & " TUKI_NO_11 = " & PI_DenNo & ","
                Case 12
                    strSQL = strSQL & " TUKI_NO_12 = " & PI_DenNo & ","
                Case Else
                    '年度№更新
                    strSQL = strSQL & " NEN_NO = " & PI_DenNo & ","
            End Select

            strSQL = strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSQL = strSQL & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "',"
            strSQL = strSQL & " CNTER = CNTER + 1 "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            strSQL = strSQL & " SETL_YMD = '" & Replace(PI_SetlYmd, "'", "''") & "' AND"
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '採番管理子マスタ更新SQL実行
            objRet = gcnnMain.RunSql(strSQL, rec)

            ' As in the parent update, exactly one row must change; here, however, a lock error
            ' only sets the message and the return stays -255.
            If (objRet <> Com01Err.Ok) Or (rec <> 1) Then
                If objRet = Com01Err.LockErr Then
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "採番管理子マスタの更新に失敗しました。"
                End If

                Exit Try

            End If

            RtnInt = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        FK01_Update_C04_SAIBANKO = RtnInt

    End Function

    '２重起動禁止チェック処理
    '>一般Fkで作成したものを後日流用
    Public Function FK01_FncEntry_PGID(ByVal PI_PgId As String, _
                                 ByRef PO_KinsiPgID As String, _
                                 ByRef PO_KinsiPgNm As String, _
                                 ByRef PO_ErrMsg As String, _
                       Optional ByRef PO_IsJiTanmatu As Boolean = False _
                    ) As Integer


        ' Registers PI_PgId as running on this terminal in C14_ACTIVE_PG, unless a program listed
        ' for it in C13_KINSI_PG is already active for the company on any terminal. Returns 0 when
        ' registered or skipped, 15 with the blocking program's ID and name when blocked, and -255
        ' on errors; PO_IsJiTanmatu tells whether the blocker runs on this terminal.
        ' FK01_FncClear_PGID deletes the row again.
        Dim strSQL As String
        Dim Rec As Integer
        Dim objRet As Com01Err
        Dim RtnCode As Integer
        Dim RtnInt As Integer = -255

        Dim retry As Integer

        Try

            PO_ErrMsg = ""

            ' PI_PgId is ByVal, so trimming changes only the copy used in the SQL below.
            PI_PgId = Trim(PI_PgId)

            PO_KinsiPgID = ""
            PO_KinsiPgNm = ""

            PO_ErrMsg = ""

            'SPミス対応
            'ミスり防止対応
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                ' On the terminal whose ID equals GC_NO_LICENCE_TANMATU_ID, nothing is registered
                ' and 0 is returned.
                RtnInt = 0
                Exit Try
            End If
            'ミスり防止対応 end

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            ' Check and insert happen in one statement: the derived table KINSI counts active
            ' conflicting programs, and the outer SELECT yields its single row to insert only when
            ' that count is 0. UPDLOCK is the SQL Server hint that takes update locks on the rows
            ' it reads.
            strSQL = strSQL & "INSERT INTO C14_ACTIVE_PG "
            strSQL = strSQL & "(KAISYA_CD,TANID,PG_ID,TRK_YMD, MNT_YMD,INPMAN) "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & "'" & Replace(gstrKaiCd, "'", "''") & "',"
            strSQL = strSQL & "'" & Replace(gstrTanmatu, "'", "''") & "',"
            strSQL = strSQL & "'" & Replace(PI_PgId, "'", "''") & "', "
            strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "', "
            strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "', "
            strSQL = strSQL & "'" & Replace(gstrInpMan, "'", "''") & "' "

            strSQL = strSQL & " FROM "

            strSQL = strSQL & "( "
            strSQL = strSQL & " SELECT COUNT(*) AS KINSI_CNT "
            strSQL = strSQL & " FROM C14_ACTIVE_PG WITH (UPDLOCK) "
            strSQL = strSQL & " WHERE "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "

            ' The count covers this company's C14 rows on every terminal, because there is no
            ' TANID condition.
            strSQL = strSQL & " PG_ID IN ( "
            strSQL = strSQL & " SELECT KINSI_PGID FROM C13_KINSI_PG "
            strSQL = strSQL & " WHERE "
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND " _
                            & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSQL = strSQL & ") "
            strSQL = strSQL & ") KINSI "

            strSQL = strSQL & "WHERE KINSI_CNT = 0"

            '禁止PGが起動していなければ登録を実行
            For retry = 1 To 3

                ' Rec is the affected-row count: 1 means the row was inserted, and 0 means a
                ' conflicting program was counted.
                objRet = gcnnMain.RunSql(strSQL, Rec)

                If objRet = Com01Err.Ok Then
                    If Rec = 1 Then
                        'レコード追加成功
                        RtnInt = 0
                        Exit For
                    End If

                    '0件？ 競合PGを取得する
                    RtnCode = FK01_GetActiveKinsiPG(PI_PgId, PO_KinsiPgID, PO_KinsiPgNm, PO_ErrMsg, PO_IsJiTanmatu)
                    ' The lookup's 0 maps to 15 here. Its other positive results, such as 15 for
                    ' nothing found, map to -255 and its message is replaced; a negative result
                    ' maps to -255 and its message is kept.
                    If RtnCode = 0 Then
                        '競合PGが取得できた
                        RtnInt = 15
                        Exit Try
                    ElseIf RtnCode < 0 Then
                        RtnInt = -255
                        Exit Try
                    Else
                        RtnInt = -255
                        PO_ErrMsg = "起動PGテーブルに登録出来ませんでしたが競合PGを取得できません。"
                        Exit Try
                    End If
                Else
                    RtnInt = -255
                    If objRet = Com01Err.PrKeyErr Then
                        '一群起動などで間髪入れずに自端末から同じプログラムを起動しようとした順当で
                        'キーエラーになった場合は競合なしで成功と見做す
                        RtnInt = 0
                        Exit For
                    End If

                    ' Only lock errors are retried, at most three attempts in total with no wait
                    ' between them; any other error fails at once.
                    If objRet = Com01Err.LockErr Then
                        If retry < 3 Then
                            Continue For
                        Else
                            PO_ErrMsg = "起動PGテーブルの追加に失敗しました。（ロックエラー）"
                            Exit Try
                        End If
                    Else
                        PO_ErrMsg = "起動PGテーブルの追加に失敗しました。"
                        Exit Try
                    End If
                End If

            Next

            ' This line is reached only through Exit For from a success case, because every
            ' failing path leaves with Exit Try.
            RtnInt = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        FK01_FncEntry_PGID = RtnInt

    End Function

    '起動PG情報クリア
    Public Function FK01_FncClear_PGID(ByVal PI_KidouPGID As String, _
                                 ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Deletes this terminal's C14_ACTIVE_PG rows for the company: every program of the
        ' terminal when PI_KidouPGID is blank, otherwise just that program. Deleting zero rows
        ' still returns 0, and lock errors are retried for up to three attempts in total.
        Dim RtnInt As Integer = -255
        Dim strSQL As String
        Dim objRet As Com01Err
        Dim rec As Integer
        Dim RtnCode As Integer
        Dim retry As Integer

        Try

            PO_ErrMsg = ""

            'SPミス対応
            'ミスり防止対応
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                RtnInt = 0
                Exit Try
            End If
            'ミスり防止対応 end

            strSQL = ""

            If Trim(PI_KidouPGID) = "" Then
                strSQL = strSQL & "DELETE FROM C14_ACTIVE_PG "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
                strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' "
            Else
                strSQL = strSQL & "DELETE FROM C14_ACTIVE_PG "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
                strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
                strSQL = strSQL & " PG_ID = '" & Replace(Trim(PI_KidouPGID), "'", "''") & "' "
            End If

            For retry = 1 To 3

                objRet = gcnnMain.RunSql(strSQL, rec)

                If (objRet = Com01Err.Ok) Or (RtnCode = 15) Then
                    Exit For
                End If

                If objRet = Com01Err.LockErr Then
                    If retry <> 3 Then
                        Continue For
                    End If

                    PO_ErrMsg = "起動PGテーブルの削除に失敗しました。(ロックエラー)"
                    Exit Try
                Else
                    PO_ErrMsg = "起動PGテーブルの削除に失敗しました。"
                    Exit Try
                End If

            Next retry

            RtnInt = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        FK01_FncClear_PGID = RtnInt

    End Function

    '同時稼動禁止下で起動中のPG名を取得する
    '>一般Fkで作成したものを後日流用
    Public Function FK01_GetActiveKinsiPG(ByVal PI_PgId As String, _
                                   ByRef PO_KinsiPgID As String, _
                                   ByRef PO_KinsiPgNm As String, _
                                   ByRef PO_ErrMsg As String, _
                         Optional ByRef PO_IsJiTanmatu As Boolean = False _
                    ) As Integer
        ' Finds which conflicting program of PI_PgId is registered in C14_ACTIVE_PG for the
        ' company, joined to C12_PROGRAM for its name, so an active program with no C12_PROGRAM
        ' row is not found. When several are active, only the first row in PG_ID order is
        ' reported. Returns 0 with ID, name and PO_IsJiTanmatu filled, 15 with blank outputs on
        ' Com01Err.Inv, and -255 on other errors.
        Dim objRet As Com01Err

        Dim strSQL As String
        Dim recs As System.Data.DataSet = Nothing

        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            PO_KinsiPgID = ""
            PO_KinsiPgNm = ""

            'SPミス対応
            'ミスり防止対応
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                ' The unlicensed terminal ID returns 0 with an empty ID and name, without
                ' querying.
                RtnInt = 0
                Exit Try
            End If
            'ミスり防止対応 end

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT C14.TANID, C14.PG_ID, C12.PG_NM "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C14_ACTIVE_PG AS C14 "
            strSQL = strSQL & " INNER JOIN C12_PROGRAM AS C12 ON "
            strSQL = strSQL & " C12.PG_ID = C14.PG_ID AND C12.KAISYA_CD = C14.KAISYA_CD "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " C14.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & " C14.PG_ID IN ("
            strSQL = strSQL & " SELECT KINSI_PGID FROM C13_KINSI_PG "
            strSQL = strSQL & " WHERE "
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSQL = strSQL & " )"
            strSQL = strSQL & "ORDER BY C14.PG_ID"

            recs = New System.Data.DataSet
            objRet = gcnnMain.ExecuteAdapter(strSQL, recs, "")       '同時稼働禁止下PG取得を実行

            If (objRet <> Com01Err.Ok) And (objRet <> Com01Err.Inv) Then
                PO_ErrMsg = "起動中の同時稼動禁止PG名の取得に失敗しました。"
                Exit Try
            End If

            ' Com01Err.Inv is handled as the no-rows result: the outputs stay blank and 15 tells
            ' FK01_FncEntry_PGID that no blocker was found.
            If objRet = Com01Err.Inv Then
                PO_KinsiPgID = ""
                PO_KinsiPgNm = ""

                RtnInt = 15
                Exit Try
            End If

            PO_KinsiPgID = recs.Tables(0).Rows(0).Item("PG_ID").ToString
            PO_KinsiPgNm = recs.Tables(0).Rows(0).Item("PG_NM").ToString

            ' PO_IsJiTanmatu compares the first row's TANID with this terminal's gstrTanmatu.
            If gstrTanmatu = recs.Tables(0).Rows(0).Item("TANID").ToString Then
                PO_IsJiTanmatu = True
            Else
                PO_IsJiTanmatu = False
            End If

            ' Setting recs to Nothing after disposing keeps the Finally block from disposing it a
            ' second time.
            recs.Dispose()
            recs = Nothing

            RtnInt = 0

            Exit Try

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)    '最初のフレーム

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

            Exit Try
        Finally
            Try
                If recs IsNot Nothing Then
                    recs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        FK01_GetActiveKinsiPG = RtnInt

    End Function

End Module
