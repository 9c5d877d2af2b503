' Provides the weekday and date arithmetic for closing and collection dates: a day gap between two
' weekday kanji, the weekday reached from a base weekday code (91 to 97, Monday to Sunday) plus a
' day count, the collection due date reached from a yyyyMMdd closing date plus a month count and a
' day, and a check of a closing date against the closing pattern in FK01.gtypSimeYmdChkArgs. The
' two weekday helpers are pure table lookups with no shared state. FK01_CalcYoteiYmd and
' FK01_CheckSimeYmd rely on the Com06 helpers for date parsing and for converting between a
' calendar day and the month-end form "99". The public functions report status through an Integer
' return and pass their results back in ByRef outputs, which are cleared before any work starts.
Partial Public Module FK01

#Region "定数定義"

#End Region

#Region "曜日から曜日算出(一覧参照 PI_KIJYUN_YOUBI + PI_TARGET_YOUBIから算出)"
    '********************************************************************************
    '*  機能     :  基準日と対象日の曜日から、対象日までの日数を返す
    '*  関数名   :  Private Function FK01_GetDateGap_Youbi_and_Youbi(PI_KijyunYoubi As String, PI_TargetYoubi As String) As Integer
    '*  引数     :  IN:PI_KijyunYoubi      基準日(曜日)
    '*           :  IN:PI_TargetYoubi      対象日(曜日)
    '*  戻り値   :  基準日と対象日の日数
    '********************************************************************************
    Private Function FK01_GetDateGap_Youbi_and_Youbi(PI_KijyunYoubi As String, PI_TargetYoubi As String) As Integer
        ' Returns how many days lie ahead from the base weekday to the next occurrence of the
        ' target weekday, in the range 0 to 6, with 0 when both weekdays are the same. The table
        ' equals (target - base + 7) Mod 7 with Monday as 0 and Sunday as 6. For example, a base
        ' of 木 (3) and a target of 月 (0) give (0 - 3 + 7) Mod 7 = 4.
        Dim wDayGap As Integer

        Try
            wDayGap = 0

            ' The outer Select picks the target weekday and the inner Select picks the base
            ' weekday. A string that matches none of the seven kanji in either position leaves the
            ' gap at its initial 0, so unknown input cannot be told apart from "same weekday".
            Select Case PI_TargetYoubi
                Case "月"                                                   '月曜日

                    Select Case PI_KijyunYoubi
                        Case "月"
                            wDayGap = 0
                        Case "火"
                            wDayGap = 6
                        Case "水"
                            wDayGap = 5
                        Case "木"
                            wDayGap = 4
                        Case "金"
                            wDayGap = 3
                        Case "土"
                            wDayGap = 2
                        Case "日"
                            wDayGap = 1
                    End Select

                Case "火"                                                   '火曜日

                    Select Case PI_KijyunYoubi
                        Case "月"
                            wDayGap = 1
                        Case "火"
                            wDayGap = 0
                        Case "水"
                            wDayGap = 6
                        Case "木"
                            wDayGap = 5
                        Case "金"
                            wDayGap = 4
                        Case "土"
                            wDayGap = 3
                        Case "日"
                            wDayGap = 2
                    End Select

                Case "水"                                                   '水曜日

                    Select Case PI_KijyunYoubi
                        Case "月"
                            wDayGap = 2
                        Case "火"
                            wDayGap = 1
                        Case "水"
                            wDayGap = 0
                        Case "木"
                            wDayGap = 6
                        Case "金"
                            wDayGap = 5
                        Case "土"
                            wDayGap = 4
                        Case "日"
                            wDayGap = 3
                    End Select

                Case "木"                                                   '木曜日

                    Select Case PI_KijyunYoubi
                        Case "月"
                            wDayGap = 3
                        Case "火"
                            wDayGap = 2
                        Case "水"
                            wDayGap = 1
                        Case "木"
                            wDayGap = 0
                        Case "金"
                            wDayGap = 6
                        Case "土"
                            wDayGap = 5
                        Case "日"
                            wDayGap = 4
                    End Select

                Case "金"                                                   '金曜日

                    Select Case PI_KijyunYoubi
                        Case "月"
                            wDayGap = 4
                        Case "火"
                            wDayGap = 3
                        Case "水"
                            wDayGap = 2
                        Case "木"
                            wDayGap = 1
                        Case "金"
                            wDayGap = 0
                        Case "土"
                            wDayGap = 6
                        Case "日"
                            wDayGap = 5
                    End Select

                Case "土"                                                   '土曜日

                    Select Case PI_KijyunYoubi
                        Case "月"
                            wDayGap = 5
                        Case "火"
                            wDayGap = 4
                        Case "水"
                            wDayGap = 3
                        Case "木"
                            wDayGap = 2
                        Case "金"
                            wDayGap = 1
                        Case "土"
                            wDayGap = 0
                        Case "日"
                            wDayGap = 6
                    End Select

                Case "日"                                                   '日曜日

                    Select Case PI_KijyunYoubi
                        Case "月"
                            wDayGap = 6
                        Case "火"
                            wDayGap = 5
                        Case "水"
                            wDayGap = 4
                        Case "木"
                            wDayGap = 3
                        Case "金"
                            wDayGap = 2
                        Case "土"
                            wDayGap = 1
                        Case "日"
                            wDayGap = 0
                    End Select

            End Select

            ' The result goes into the function-name variable so that the Return after the Try
            ' block returns it. When nothing matched, that value is 0.
            FK01_GetDateGap_Youbi_and_Youbi = wDayGap

        Catch ex As Exception

        End Try

        Return FK01_GetDateGap_Youbi_and_Youbi

    End Function
#End Region

#Region "引数で渡された""基準となる曜日""と""対象となる曜日""から、""対象日""を算出"
    '********************************************************************************
    '*  機能     :  開始映戸"対象日"の算出
    '*  関数名   :  Private Function FK01_GetYoubi_YoubiNo_and_DateGap(PI_KijyunYoubiNo As String, PI_AddDays As Integer) As String 
    '*  引数     :  PI_KijyunYoubiNo      (IN)"基準となる曜日"
    '*           :  PI_AddDays            (IN)加算日(日数)
    '*  戻り値   :  取得した”基準となる曜日"に対しての"対象となる"曜日
    '********************************************************************************
    Private Function FK01_GetYoubi_YoubiNo_and_DateGap(PI_KijyunYoubiNo As String, PI_AddDays As Integer) As String

        ' Maps a base weekday code and a number of days added to the weekday name reached, as a
        ' single kanji. This is the reverse of FK01_GetDateGap_Youbi_and_Youbi: adding that
        ' function's gap to the base weekday gives back the target weekday.
        Dim wResult As String

        Try
            wResult = ""

            ' The codes 91 to 97 stand for Monday to Sunday, the same coding that
            ' FK01_CheckSimeYmd reads from SIME_YMD(1). Any other code leaves the result as "".
            Select Case PI_KijyunYoubiNo
                Case "91"                                                '月曜日が基準

                    ' Only the remainder after dividing by 7 matters, so whole weeks drop out. For
                    ' example, code "95" (Friday) with 10 days gives 10 Mod 7 = 3, which is 月. In
                    ' VB, Mod keeps the sign of the dividend, so a negative PI_AddDays such as -1
                    ' gives -1, matches no case, and returns "".
                    Select Case PI_AddDays Mod 7
                        Case 0                                             '0日は、基準
                            wResult = "月"
                        Case 1                                             '1日は、火曜
                            wResult = "火"
                        Case 2                                             '2日は、水曜
                            wResult = "水"
                        Case 3                                             '3日は、木曜
                            wResult = "木"
                        Case 4                                             '4日は、金曜
                            wResult = "金"
                        Case 5                                             '5日は、土曜
                            wResult = "土"
                        Case 6                                             '6日は、日曜
                            wResult = "日"
                    End Select
                Case "92"                                                '火曜日が基準

                    Select Case PI_AddDays Mod 7
                        Case 0                                             '0日は、基準
                            wResult = "火"
                        Case 1                                             '1日は、水曜
                            wResult = "水"
                        Case 2                                             '2日は、木曜
                            wResult = "木"
                        Case 3                                             '3日は、金曜
                            wResult = "金"
                        Case 4                                             '4日は、土曜
                            wResult = "土"
                        Case 5                                             '5日は、日曜
                            wResult = "日"
                        Case 6                                             '6日は、月曜
                            wResult = "月"
                    End Select
                Case "93"                                                '水曜日が基準

                    Select Case PI_AddDays Mod 7
                        Case 0                                             '0日は、基準
                            wResult = "水"
                        Case 1                                             '1日は、木曜
                            wResult = "木"
                        Case 2                                             '2日は、金曜
                            wResult = "金"
                        Case 3                                             '3日は、土曜
                            wResult = "土"
                        Case 4                                             '4日は、日曜
                            wResult = "日"
                        Case 5                                             '5日は、月曜
                            wResult = "月"
                        Case 6                                             '6日は、火曜
                            wResult = "火"
                    End Select
                Case "94"                                                '木曜日が基準

                    Select Case PI_AddDays Mod 7
                        Case 0                                             '0日は、基準
                            wResult = "木"
                        Case 1                                             '1日は、金曜
                            wResult = "金"
                        Case 2                                             '2日は、土曜
                            wResult = "土"
                        Case 3                                             '3日は、日曜
                            wResult = "日"
                        Case 4                                             '4日は、月曜
                            wResult = "月"
                        Case 5                                             '5日は、火曜
                            wResult = "火"
                        Case 6                                             '6日は、水曜
                            wResult = "水"
                    End Select
                Case "95"                                                '金曜日が基準

                    Select Case PI_AddDays Mod 7
                        Case 0                                             '0日は、基準
                            wResult = "金"
                        Case 1                                             '1日は、土曜
                            wResult = "土"
                        Case 2                                             '2日は、日曜
                            wResult = "日"
                        Case 3                                             '3日は、月曜
                            wResult = "月"
                        Case 4                                             '4日は、火曜
                            wResult = "火"
                        Case 5                                             '5日は、水曜
                            wResult = "水"
                        Case 6                                             '6日は、木曜
                            wResult = "木"
                    End Select
                Case "96"                                                '土曜日が基準

                    Select Case PI_AddDays Mod 7
                        Case 0                                             '0日は、基準
                            wResult = "土"
                        Case 1                                             '1日は、日曜
                            wResult = "日"
                        Case 2                                             '2日は、月曜
                            wResult = "月"
                        Case 3                                             '3日は、火曜
                            wResult = "火"
                        Case 4                                             '4日は、水曜
                            wResult = "水"
                        Case 5                                             '5日は、木曜
                            wResult = "木"
                        Case 6                                             '6日は、金曜
                            wResult = "金"
                    End Select
                Case "97"                                                '日曜日が基準

                    Select Case PI_AddDays Mod 7
                        Case 0                                             '0日は、基準
                            wResult = "日"
                        Case 1                                             '1日は、月曜
                            wResult = "月"
                        Case 2                                             '2日は、火曜
                            wResult = "火"
                        Case 3                                             '3日は、水曜
                            wResult = "水"
                        Case 4                                             '4日は、木曜
                            wResult = "木"
                        Case 5                                             '5日は、金曜
                            wResult = "金"
                        Case 6                                             '6日は、土曜
                            wResult = "土"
                    End Select
            End Select

            ' Stored in the function-name variable and returned after the Try block. An unmatched
            ' code or a negative remainder returns "".
            FK01_GetYoubi_YoubiNo_and_DateGap = wResult

        Catch ex As Exception

        End Try

        Return FK01_GetYoubi_YoubiNo_and_DateGap

    End Function
#End Region

#Region "指定された締日から回収予定日を求める"
    ''' <summary>
    ''' 指定された締日から回収予定日を求める
    ''' </summary>
    ''' <param name="PI_SimeYmd">入力:締日</param>
    ''' <param name="PI_KaisyuMon">入力:締日に加算する月数</param>
    ''' <param name="PI_KaisyuDay">入力:締日に加算する日数(0なら末日)</param>
    ''' <param name="PO_KaisyuYmd">出力:計算結果の回収予定日</param>
    ''' <returns>0: 正常
    ''' -255: エラー
    ''' </returns>
    Public Function FK01_CalcYoteiYmd(ByVal PI_SimeYmd As String, ByVal PI_KaisyuMon As Integer, ByVal PI_KaisyuDay As Integer, ByRef PO_KaisyuYmd As String) As Integer

        ' The return value stays -255 unless every step completes. PO_KaisyuYmd is cleared first
        ' so that a caller never sees a value left over from an earlier call after a failure.
        Dim wRtn As Integer = -255
        Dim wTgtDate As Date
        Dim wTgtDay As Integer

        Try
            PO_KaisyuYmd = ""

            '★回収条件で「締日」が選択されている場合
            If PI_KaisyuMon = 0 And PI_KaisyuDay = 0 Then
                ' When both the month count and the day are 0, the closing date itself is the
                ' collection date. It still goes through Com06_99toDD at the end, like every other
                ' path.
                PO_KaisyuYmd = PI_SimeYmd

            Else
                '★それ以外の場合
                '　①まず、締日から「回収までの月数」を加算した月を求める(ex. 締日：202-/11/19 ⇒　回収月数：3ヶ月後 ⇒ 2017/02のため、PO_KaisyuYmd(戻り値)に回収年月(YYYYMM)をセット)
                '　②その回収年月に対し、回収までの「日数」または「締月の末日」が設定されている場合は下記処理を行う
                '　　　⇒回収日数が設定されている場合（回収日数が1~31の場合）は、指定された日数を設定する
                '　　　⇒末日フラグが設定されている場合（回収日数が「0」の場合）は、その月の末日(20170201)になるように計算する。

                wTgtDate = Com06_ToDate((Left(Format(CInt(PI_SimeYmd), "####/##/##"), 8)) & GC_FAQ_NO_LEVEL_2, Com06.DATESTR_TYPE.SLASH_YMD)

                ' The first step parses "yyyy/MM/" from the closing date, formatted with Format
                ' "####/##/##" (for example 20161119 becomes "2016/11/" after Left 8), plus
                ' GC_FAQ_NO_LEVEL_2. Only the year and month of wTgtDate are read later, so after
                ' AddMonths only the shifted year and month matter. For example, 2016/11 plus 3
                ' months gives 201702.
                wTgtDate = wTgtDate.AddMonths(PI_KaisyuMon)

                '回収日数が未設定の場合は、月末となる( ex.20170531)
                If PI_KaisyuDay = 0 Then
                    ' In the day-0 branch, the target year and month are joined to the day digits
                    ' of the original closing date (characters 7 to 8), and the result is passed
                    ' through Com06_99toDD. PI_SimeYmd must therefore be at least 8 characters
                    ' long. A shorter value throws, is caught, and the function returns -255.
                    PO_KaisyuYmd = Com06_99toDD(wTgtDate.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                             & PI_SimeYmd.Substring(6, 2))
                    '予定回収日が月数を加算することにより日付として不正になる場合
                    wTgtDay = CInt(PI_SimeYmd.Substring(6, 2))
                    ' When the shifted year and month do not contain that day, the day is lowered
                    ' one at a time until IsDate accepts the Com06_DayFmt form. For example,
                    ' closing day 31 moved to 201702 tries 31, 30 and 29, then stops at 20170228.
                    ' Each retry rebuilds the string from wTgtDate and the two-digit day, without
                    ' calling Com06_99toDD.
                    Do While IsDate(Com06_DayFmt(PO_KaisyuYmd)) = False
                        wTgtDay = wTgtDay - 1
                        PO_KaisyuYmd = wTgtDate.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                                 & wTgtDay.ToString("00")
                    Loop
                    '月内指定(1~30の場合)
                Else
                    ' A day count from 1 to 31 is written as two digits after the target year and
                    ' month. A day past the month's end is taken to its last day by Com06_99toDD below.
                    PO_KaisyuYmd = wTgtDate.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                             & Format(PI_KaisyuDay, "00")
                End If

            End If

            ' This applies to every branch, including the unchanged closing date and the
            ' day-1-to-31 branch. Any value in the "99" form therefore comes out as a calendar day
            ' before the status is set to 0.
            PO_KaisyuYmd = Com06_99toDD(PO_KaisyuYmd)
            wRtn = 0

        Catch ex As Exception
            ' On any exception, the output is emptied again and the function returns -255, so
            ' callers must check the return code before using PO_KaisyuYmd.
            PO_KaisyuYmd = ""
        End Try

        Return wRtn

    End Function
#End Region


#Region "締日チェック"
    ''' <summary>
    ''' 締日チェック（パラメータの条件と指定された締日の整合チェック）
    ''' </summary>
    ''' <returns>0: 正常
    ''' -100: 条件チェックNG
    ''' -255: パラメーターエラー、その他エラー
    ''' </returns>
    ''' <remarks>パラメーターに指定された請求/入金区分・締パターンによって正しい締日指定が行われているかを
    ''' チェックする。この結果、NGの場合は面談機能で「条件エラーダイアログ」を出し、正しい設定を促してください</remarks>
    Public Function FK01_CheckSimeYmd(ByVal PI_SimeYmd As String, ByVal PI_ChkArgs As FK01.gtypSimeYmdChkArgs,
                            ByRef PO_KaisyuCd As String, ByRef PO_KaisyuNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Status starts at -255. It becomes 0 on a match, -100 when the date is valid but fits no
        ' rule in PI_ChkArgs, and stays -255 for a date that cannot be parsed or for an exception.
        ' wFlg records whether any rule accepted the date.
        Dim wRtn As Integer = -255
        Dim wYoubiNm As String = ""
        Dim wSimeYmd As String
        Dim wYmd As String
        Dim wDate As DateTime
        Dim wYoubi As DayOfWeek
        Dim wFlg As Boolean = False

        Try
            PO_ErrMsg = ""
            PO_KaisyuCd = ""
            PO_KaisyuNm = ""

            ' The check rejects a non-numeric string or a date refused by Com06_CheckYmd. Exit Try
            ' skips all the rule checks and returns -255 with this message. The collection outputs
            ' stay empty.
            If IsNumeric(PI_SimeYmd) = False OrElse Com06_CheckYmd(PI_SimeYmd) < 0 Then
                PO_ErrMsg = "指定された締日は日付として解釈できません。"
                Exit Try
            End If

            ' Two forms are kept. wDate serves the weekday test; wYmd (month end as 99) and
            ' wSimeYmd (the calendar day) serve the digit comparisons on the day (positions 7-8)
            ' and on the month and day (positions 5-8).
            wSimeYmd = Com06_99toDD(PI_SimeYmd)
            wYmd = Com06_DDto99(PI_SimeYmd)
            wDate = Com06_ToDate(wSimeYmd, Com06.DATESTR_TYPE.YMD)

            ' Which rule applies depends on SIME_TYPE. Syu matches the weekday, Tudo accepts any
            ' valid date, and every other type compares the day digits against SIME_YMD(1) to
            ' SIME_YMD(3). Each match copies the KAISYU_CD and KAISYU_NM entry at the same index.
            Select Case PI_ChkArgs.SIME_TYPE
                '★"週"コード(曜日コード)の場合
                Case FKDef.genmSimeType.Syu
                    ' The weekday code comes from SIME_YMD(1) only. "97" and any code outside 91
                    ' to 96 both fall to Sunday, so an unexpected code is checked as Sunday rather
                    ' than reported as a parameter error.
                    Select Case PI_ChkArgs.SIME_YMD(1)
                        Case "91"
                            wYoubi = DayOfWeek.Monday
                            wYoubiNm = "月曜"
                        Case "92"
                            wYoubi = DayOfWeek.Tuesday
                            wYoubiNm = "火曜"
                        Case "93"
                            wYoubi = DayOfWeek.Wednesday
                            wYoubiNm = "水曜"
                        Case "94"
                            wYoubi = DayOfWeek.Thursday
                            wYoubiNm = "木曜"
                        Case "95"
                            wYoubi = DayOfWeek.Friday
                            wYoubiNm = "金曜"
                        Case "96"
                            wYoubi = DayOfWeek.Saturday
                            wYoubiNm = "土曜"
                        Case Else
                            wYoubi = DayOfWeek.Sunday
                            wYoubiNm = "日曜"
                    End Select
                    ' The weekday comes from wDate, which is built from the calendar-day form. A
                    ' match yields index 1 of the collection code and name.
                    If wDate.DayOfWeek = wYoubi Then
                        PO_KaisyuCd = PI_ChkArgs.KAISYU_CD(1)
                        PO_KaisyuNm = PI_ChkArgs.KAISYU_NM(1)
                        wFlg = True
                    End If
                ' Tudo always sets wFlg and takes index 0, so for this type the fiscal-date
                ' fallback and the error message below never run.
                Case FKDef.genmSimeType.Tudo
                    '★"月末"の場合
                    PO_KaisyuCd = PI_ChkArgs.KAISYU_CD(0)
                    PO_KaisyuNm = PI_ChkArgs.KAISYU_NM(0)
                    wFlg = True
                Case Else
                    '★"25日"コードの場合
                    For ii As Integer = 1 To 3
                        ' Each slot is tested against both the "99" form and the calendar-day form
                        ' of the day. A slot holding "99" therefore matches a month-end closing
                        ' date, and a slot holding an actual day number also matches. The loop
                        ' stops at the first matching slot, so a lower index wins when two slots
                        ' match.
                        If wYmd.Substring(6, 2) = PI_ChkArgs.SIME_YMD(ii) OrElse wSimeYmd.Substring(6, 2) = PI_ChkArgs.SIME_YMD(ii) Then
                            PO_KaisyuCd = PI_ChkArgs.KAISYU_CD(ii)
                            PO_KaisyuNm = PI_ChkArgs.KAISYU_NM(ii)
                            wFlg = True
                            Exit For
                        End If
                    Next
            End Select

            ' A date that no pattern accepted gets a second chance. Its month and day (characters
            ' 5 to 8, in both forms) are compared with the two entries in KET_MD, and a match
            ' takes the KET_KAISYU_CD and KET_KAISYU_NM entry at that index.
            If wFlg = False Then
                For ii As Integer = 0 To 1
                    If wYmd.Substring(4, 4) = PI_ChkArgs.KET_MD(ii) OrElse wSimeYmd.Substring(4, 4) = PI_ChkArgs.KET_MD(ii) Then
                        PO_KaisyuCd = PI_ChkArgs.KET_KAISYU_CD(ii)
                        PO_KaisyuNm = PI_ChkArgs.KET_KAISYU_NM(ii)
                        wFlg = True
                        Exit For
                    End If
                Next
            End If

            '不正な締日が設定されている場合
            If wFlg = False Then
                ' Only the message is chosen here. Either way the return value becomes -100. The
                ' Syu message names the weekday resolved above, which means wYoubiNm is non-empty
                ' only on that path.
                Select Case PI_ChkArgs.SIME_TYPE
                    Case FKDef.genmSimeType.Syu   '"週"データ利用の場合
                        PO_ErrMsg = "請求(支払)締日は" & wYoubiNm & "を指定してください。" & vbNewLine & vbNewLine _
                                 & "中間決算日、本決算日を設定している場合は中間決算日、本決算日も指定できます。"

                    Case Else               '"月末"データを利用の場合

                        ' The list of allowed days starts from SIME_YMD(1). SIME_YMD(2) and
                        ' SIME_YMD(3) are added only when they are not "00", which marks an unused
                        ' slot.
                        PO_ErrMsg = PI_ChkArgs.SIME_YMD(1)
                        For ii As Integer = 2 To 3
                            If PI_ChkArgs.SIME_YMD(ii) <> "00" Then
                                PO_ErrMsg = PO_ErrMsg & "日または" & PI_ChkArgs.SIME_YMD(ii)
                            End If
                        Next
                        ' Every "99" is shown as 月末. For example, slots "15", "99" and "00" give
                        ' "15日または99", which becomes "15日または月末" and finally
                        ' "請求(支払)締日は15日または月末日を指定してください。".
                        PO_ErrMsg = PO_ErrMsg.Replace("99", "月末")

                        PO_ErrMsg = "請求(支払)締日は" & PO_ErrMsg & "日を指定してください。" & vbNewLine & vbNewLine _
                                 & "中間決算日、本決算日を設定している場合は中間決算日、本決算日も指定できます。"

                End Select
                ' Exit Try makes the function return -100 with PO_ErrMsg filled. The collection
                ' code and name stay empty because no branch assigned them.
                wRtn = -100
                Exit Try
            Else
                '問題なし
                wRtn = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message reports the
            ' exception text, the declaring type and the method name. The status stays -255.
            With (New StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With
        End Try

        ' Every path reaches this point, including the Exit Try exits and the Catch block. The
        ' outputs were all set or cleared before any check, so none of them still holds the
        ' caller's input.
        Return wRtn

    End Function
#End Region

End Module
