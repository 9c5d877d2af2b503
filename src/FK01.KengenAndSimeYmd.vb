' Reads program and permission records through the shared main connection, turns a permission
' value into yes/no checks, and works out settlement, processing and closing dates from date
' strings. FK01_GetKengen first confirms that the program is active for the current company, then
' picks the staff member's permission row, falling back to the row with a blank staff code. The
' Kengen_Can functions test single mask bits of that kind of value, defaulting to the global
' glngKyokaKbn. FK01_GetC12ProgramTable keeps the company's whole program table in m_dtC12. Among
' the date functions, FK01_CalcMonSimYmd calls FK01_CalcKessanYmd, and FK01_CalcSyoriYmd needs
' gunyKESSAN_MD to be loaded before it is called.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.Model
Imports CKM_Controls
Imports System.Data

Imports GrapeCity.Win.MultiRow

Partial Public Module FK01

'-------------------------------- '2019/01/21 ADD START
'決算月Ｍ/D(書き替えありの場合、当月決算と書き替えた月が入る)
'-------------------------------- '2019/01/21 ADD  END

    '[M30_権限].[共通区分]マスク用定数

    '***************************************************************
    '内　容　：担当者権限を取得する。
    '引　数　：PI_PgId     in  プログラムID
    '　　　　  PI_TanCd    in  担当者コード
    '　　　　  PO_KyokaKbn  out 権限区分
    '　　　　  PO_ErrMsg   out エラーメッセージ
    '戻り値　：Integer型
    Public Function FK01_GetKengen(ByVal PI_PgId As String, ByVal PI_TanCd As String, _
                        ByRef PO_KyokaKbn As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Only the success paths below set this to 0, so callers must test for 0; bad parameters,
        ' failed reads and exceptions all return -255.
        Dim intRet As Integer = -255
        Dim strSql As String
        Dim rtn As Com01Def.Com01Err

        Dim dstWk As DataSet = Nothing
        Dim dstWk2 As DataSet = Nothing

        Try
            PO_ErrMsg = "" '戻り値の初期化
            ' The code is trimmed before the blank check, the administrator comparison and the
            ' SQL, so a code padded with spaces still matches.
            PI_TanCd = Trim(PI_TanCd)
            ' Zero means no mask bits, so every Kengen_Can check on the value returned by a failed
            ' or not-found call gives False.
            PO_KyokaKbn = 0

            'パラメータチェック
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            If PI_TanCd = "" Then
                PO_ErrMsg = "担当者コードが指定されていません。"
                Exit Try
            End If

            'プログラムテーブルを検索する
            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & " PG_NM, "
            strSql = strSql & " SIYO_KBN "
            strSql = strSql & "FROM"
            strSql = strSql & " C12_PROGRAM "
            strSql = strSql & "WHERE"
            strSql = strSql & " SIYO_KBN = 1 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            strSql = strSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dstWk = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSql, dstWk, "")
            ' Ok and Inv both count as a successful read; Inv is then handled as the no-record
            ' case.
            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            'レコードが見つからない場合
            If rtn = Com01Def.Com01Err.Inv Then
                ' A program that is missing, or not marked SIYO_KBN = 1 for this company, returns
                ' success with no permissions rather than an error. The cached program name is
                ' cleared only when the program asked about is the current one.
                PO_KyokaKbn = 0
                If gstrPgID = PI_PgId Then gstrPgNm = ""
                intRet = 0
                Exit Try
            End If

            If gstrPgID = PI_PgId Then
                ' Reached only after an Ok result, and the name is taken from the first row.
                gstrPgNm = dstWk.Tables(0).Rows(0)("PG_NM")
            End If

            '担当者コードが「9999」のユーザーはログインプログラムより許可されている機能の全てを実行可能とする
            '2003/06/25 START
            If PI_TanCd = GC_ADMIN_TAN_CD Then
                ' The administrator code skips the permission table entirely and receives every
                ' mask bit.
                PO_KyokaKbn = GC_KENGEN_MASK_ALL
                intRet = 0
                Exit Try
            End If
            '2003/06/25 END

            dstWk.Dispose()
            ' The dataset is released early and set to Nothing, so the Finally block does not
            ' dispose it again.
            dstWk = Nothing

            '権限マスタを検索する
            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & " M30.KYOKA_KBN "
            strSql = strSql & "FROM"
            strSql = strSql & " M30_KENGEN AS M30 "
            strSql = strSql & " INNER JOIN C12_PROGRAM AS C12 ON "
            strSql = strSql & " C12.PG_ID = M30.PG_ID AND "
            strSql = strSql & " C12.SIYO_KBN = 1 AND "
            strSql = strSql & " C12.KAISYA_CD = M30.KAISYA_CD "
            strSql = strSql & "WHERE"
            strSql = strSql & " M30.PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            ' This matches both the default row (blank TAN_CD) and the staff member's own row. The
            ' descending sort puts a non-blank code ahead of the blank one, so row 0 is the
            ' staff-specific entry when one exists. For example, with rows '' = 1 and the staff's
            ' code = 7, the value 7 is used.
            strSql = strSql & " (M30.TAN_CD = '' OR M30.TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "') AND "
            '2017/09/05 START
            strSql = strSql & " M30.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            '2017/09/05 END
            strSql = strSql & "ORDER BY TAN_CD DESC"

            dstWk2 = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSql, dstWk2, "")
            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "担当者権限マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' If neither row exists, the permission value stays 0 and the call still returns 0.
            If dstWk2.Tables(0).Rows.Count <> 0 Then
                PO_KyokaKbn = dstWk2.Tables(0).Rows(0)("KYOKA_KBN")
            End If

            dstWk2.Dispose()
            dstWk2 = Nothing

            intRet = 0

        Catch ex As Exception
            ' Frame 0 is the current method, so the message gives the exception text followed by
            ' this module's type and method name.
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' Each disposal has its own Try, so a failure in one neither skips the other nor
            ' escapes the Finally block.
            Try
                If Not dstWk Is Nothing Then dstWk.Dispose()
            Catch ex As Exception
            End Try
            Try
                If Not dstWk2 Is Nothing Then dstWk2.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return (intRet)
    End Function


    '***************************************************************
    '内　容　：プログラムテーブルを読み込む
    '戻り値　：Integer型
    Public Function FK01_GetC12ProgramTable(ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255
        Dim strSql As String
        Dim rtn As Com01Def.Com01Err

        Dim dstWk As DataSet = Nothing

        Try
            PO_ErrMsg = "" '戻り値の初期化

            'プログラムテーブルを検索する
            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & " PG_ID, "
            strSql = strSql & " PG_NM, "
            strSql = strSql & " BUNRUI_NO, "
            strSql = strSql & " HYOJI_ITI, "
            strSql = strSql & " PG_TYPE, "
            strSql = strSql & " KINOU_MAX, "
            strSql = strSql & " SIYO_KBN "
            strSql = strSql & "FROM"
            strSql = strSql & " C12_PROGRAM "
            strSql = strSql & "WHERE"
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dstWk = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSql, dstWk, "")
            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' The DataTable is kept after its DataSet is disposed in Finally. Keying it on PG_ID
            ' allows Rows.Find by program ID, and duplicate PG_ID values would make setting the
            ' key throw, which ends in -255.
            m_dtC12 = dstWk.Tables(0)
            m_dtC12.PrimaryKey = New DataColumn() {m_dtC12.Columns("PG_ID")}

            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            Try
                If Not dstWk Is Nothing Then dstWk.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return (intRet)
    End Function


    '***************************************************************
    '内　容　：権限を使用することが出来るかをチェック
    '引　数　：in  権限区分(共通権限以外の場合指定)
    '戻り値　：ブール型
    Public Function FK01_Kengen_CanUse(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        ' The value -1 means "use the global glngKyokaKbn". The test passes when any bit of the
        ' mask is set in the value. For example, a value of 5 passes a mask of 4 (5 And 4 = 4) and
        ' fails a mask of 2 (5 And 2 = 0).
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_USE) > 0)
    End Function
    ''' <summary>
    ''' Same default and bit test as FK01_Kengen_CanUse; each of the following functions differs
    ''' only in the mask constant it tests.
    ''' </summary>
    Public Function FK01_Kengen_CanExecute(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_EXECUTE) > 0)
    End Function
    Public Function FK01_Kengen_CanAdd(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_ADD) > 0)
    End Function
    Public Function FK01_Kengen_CanEdit(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_EDIT) > 0)
    End Function
    Public Function FK01_Kengen_CanDelete(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_DELETE) > 0)
    End Function
    Public Function FK01_Kengen_CanExport(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_EXPORT) > 0)
    End Function
    Public Function FK01_Kengen_CanPrint(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_PRINT) > 0)
    End Function
    Public Function FK01_Kengen_CanExcel(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_EXCEL) > 0)
    End Function
    '2015/03/09 START
    Public Function FK01_Kengen_CanSyokai(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If
        Return ((PO_KyokaVal And GC_KENGEN_MASK_SYOKAI) > 0)
    End Function
    '2015/03/09 END


    '==================================================
    '     機能：指定された年月日が属する決算期の決算期末月を求める
    '     戻値：0:正常
    '         ：-100:該当する決算期無し
    '         ：-255:システム異常
    '     PI_Ymd (I ) - 年月日YYYYMMDD
    '     PO_KessanYmd (O) 決算年月日99MMDD
    '==================================================
    Public Function FK01_CalcKessanYmd(ByVal PI_Ymd As String, ByRef PO_KessanYmd As String) As Integer
        Dim intRet As Integer = -255
        Dim strMsg As String = ""
        Dim i As Integer
        Dim dtmFrom As Date
        Dim dtmTo As Date
        Dim dtmKessan As Date
        Dim dstWk As DataSet = Nothing

        Try
            PO_KessanYmd = ""
            ' An input that Com06_99toDD turns into blank returns -255 with no message.
            If Trim(Com06.Com06_99toDD(PI_Ymd)) = "" Then Exit Try

            dstWk = New DataSet
            ' Any message that FK01_GetHanbInfoAll puts into strMsg is shown by the Finally block.
            If FK01_GetHanbInfoAll(dstWk, strMsg) < 0 Then Exit Try

            ' The dates are compared as equal-length digit strings, which orders them by date. The
            ' last row is treated as the earliest period, so a date before its FROM_YMD returns
            ' -100.
            If CStr(dstWk.Tables(0).Rows(dstWk.Tables(0).Rows.Count - 1).Item("FROM_YMD")) > PI_Ymd Then
                intRet = -100
                Exit Try
            End If

            For i = 0 To dstWk.Tables(0).Rows.Count - 1
                ' Both ends are inclusive and the first matching row wins. SETL_YMD is returned
                ' exactly as stored.
                If (CStr(dstWk.Tables(0).Rows(i).Item("FROM_YMD")) <= PI_Ymd And CStr(dstWk.Tables(0).Rows(i).Item("TO_YMD")) >= PI_Ymd) Then
                    PO_KessanYmd = dstWk.Tables(0).Rows(i).Item("SETL_YMD")
                    intRet = 0
                    Exit Try
                End If
            Next i

            'レコードが無い場合は、指定された年月日をもとに決算期を推測する
            '前の決算期を基準に算出する
            Dim ymd As String = dstWk.Tables(0).Rows(0).Item("SETL_YMD")
            ' Reached when no stored period contains the date. The projection starts from row 0's
            ' closing date, the one treated as the latest, moved on one year, so the first
            ' candidate is the period right after it.
            dtmTo = Com06.Com06_ToDate(Com06.Com06_DayFmt(PI_Ymd), Com06.DATESTR_TYPE.YMD)
            dtmKessan = Com06.Com06_ToDate(Com06.Com06_DayFmt(Com06.Com06_99toDD(ymd)), Com06.DATESTR_TYPE.YMD)
            dtmKessan = DateAdd(DateInterval.Year, 1, dtmKessan)
            dtmFrom = DateAdd(DateInterval.Year, -1, dtmKessan)
            dtmFrom = DateAdd(DateInterval.Day, 1, dtmFrom)

            ' Each pass moves both ends on by one year. The loop stops once the closing date is on
            ' or after the target date. Example: SETL_YMD 20240331 and date 20250310 give 20250331.
            Do While dtmKessan < dtmTo
                dtmKessan = DateAdd(DateInterval.Year, 1, dtmKessan)
                dtmFrom = DateAdd(DateInterval.Year, 1, dtmFrom)
            Loop
            ' InvariantInfo keeps the Gregorian digits whatever the user's culture or calendar
            ' settings are.
            PO_KessanYmd = dtmKessan.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_KessanYmd = Com06.Com06_DDto99(PO_KessanYmd)
            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                ' Both helper and exception messages are shown to the user here, and the function
                ' still returns -255.
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    '==================================================
    '     機能：処理年月日算出
    '         ：（月末処理による）
    '     戻値：0:正常
    '         ：-100:該当処理日無し
    '         ：-255:システム異常
    '     PI_Ym (I ) - 年月YYYYMM
    '     PO_SyoriYmd (O) 年月日YYYYMMDD
    '==================================================
    Public Function FK01_CalcSyoriYmd(ByVal PI_Ym As String, ByRef PO_SyoriYmd As String) As Integer
        Dim intRet As Integer = -255
        Dim dtmDate As Date

        Try
            ' Failures leave eight spaces, so the output keeps its fixed width.
            PO_SyoriYmd = Space(8)
            PI_Ym = Trim(PI_Ym)
            ' gunyKESSAN_MD must already be loaded; if it is blank, the function returns -100.
            If gunyKESSAN_MD = "" Then
                intRet = -100
                Exit Try
            End If

            ' The date check runs only on six-character input. An impossible month such as 202513
            ' returns -255 with blank output.
            If Len(PI_Ym) = 6 AndAlso Not IsDate(Left(PI_Ym, 4) & "/" & Mid(PI_Ym, 5, 2) & "/01") Then
                Exit Try
            End If
            ' A day part of "99" selects month-end: the first of the next month minus one day, so
            ' 202402 gives 20240229. Otherwise the stored day is appended, so a day part of 20
            ' with 202405 gives 20240520.
            If Right(gunyKESSAN_MD, 2) = "99" Then
                dtmDate = DateAdd("m", 1, Left(PI_Ym, 4) & "/" & Mid(PI_Ym, 5, 2) & "/01")
                PO_SyoriYmd = DateAdd("d", -1, dtmDate).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                PO_SyoriYmd = PI_Ym & Right(gunyKESSAN_MD, 2)
            End If

            intRet = 0

        Catch ex As Exception
            PO_SyoriYmd = Space(8)
        End Try

        Return intRet
    End Function

    '==================================================
    '     機能：処理年月日算出
    '         ：（月末処理による）
    '     戻値：0:正常
    '         ：-100:該当処理日無し
    '         ：-255:システム異常
    '     PI_Ymd (I ) - 年月YYYYMMDD
    '     PO_MonSimYmd (O) 年月日YYYYMMDD
    '==================================================
    Public Function FK01_CalcMonSimYmd(ByVal PI_Ymd As String, ByRef PO_MonSimYmd As String) As Integer
        Dim intRet As Integer = -255
        Dim strKessanYmd As String = ""
        Dim strTmp As String = ""

        Try
            PO_MonSimYmd = Space(8)
            ' Any failure from FK01_CalcKessanYmd, including -255, is reported here as -100. That
            ' call may also have shown its own message box.
            If (FK01_CalcKessanYmd(PI_Ymd, strKessanYmd) <> 0) Then
                intRet = -100
                Exit Try
            End If

            strTmp = Com06.Com06_99toDD(PI_Ymd)
            If (Trim(strTmp) = "") Then Exit Try

            ' The day parts are compared as two-character strings. With closing day 20, the date
            ' 20240415 gives 20240420, while 20240425 moves to the next month and gives 20240520.
            If (Right(strTmp, 2) <= Right(strKessanYmd, 2)) Then
                PO_MonSimYmd = Left(strTmp, 6) & Right(strKessanYmd, 2)
            Else
                ' A day suffix is added to the year and month so the text parses as a date before
                ' a month is added. Only the resulting year and month are kept.
                PO_MonSimYmd = Com06.Com06_ToDate(strTmp.Substring(0, 6) & GC_FAQ_NO_LEVEL_2, Com06.DATESTR_TYPE.YMD).AddMonths(1).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & Right(strKessanYmd, 2)
            End If

            intRet = 0
        Catch ex As Exception
            PO_MonSimYmd = Space(8)
        End Try

        Return intRet
    End Function

    '==================================================
    '     機能：指定された日付と締日種類より締日取得
    '     戻値：0:正常
    '         ：-255:システム異常  
    '     PI_DenYmd (I) – 課税基準日
    '       PI_SimeType(I)  締日区分  (1)修正倍数 (2)固定締
    '      PI_SimeDD（I)    締日
    '      PI_KetMMDD（I)   決算年月
    '     PO_SimeYmd (O) 締日
    '==================================================
    Public Function FK01_CalcSimeYmd(ByVal PI_DenYmd As String, _
                                            ByRef PI_SimeType As FKDef.genmSimeType, _
                                            ByRef PI_SimeDD() As String, _
                                            ByRef PI_KetMMDD() As String, _
                                            ByRef PO_SimeYmd As String) As Integer
        Dim intRet As Integer = -255
        Dim strYmd As String
        Dim strMM As String
        Dim strDD As String
        Dim strYoubi As String
        Dim lngYoubi As Integer
        Dim lngIdx As Integer
        Dim i As Integer
        Dim strKetYmd(1) As String

        Try
            PO_SimeYmd = Space(8)

            ' Only eight-character input goes further. Non-numeric text makes the Integer
            ' conversion throw, which ends in blank output and -255. The format turns 20240415
            ' into 2024/04/15 before IsDate checks it.
            If (Len(PI_DenYmd) = 8) Then
                strYmd = Format(CType(PI_DenYmd, Integer), "####/##/##")
                If (IsDate(strYmd)) Then
                Else
                    Exit Try
                End If
            Else
                Exit Try

            End If

            ' strMM is the "yyyy/MM" part and strDD the two-digit day, used by the fixed-closing
            ' branch below.
            strMM = Left$(strYmd, 7)
            strDD = Right$(strYmd, 2)
            ' With vbSunday, Weekday returns 1 for Sunday through 7 for Saturday. The day is
            ' mapped to the character that FK01_GetDateGap_Youbi_and_YoubiNo takes, and that
            ' function's result is added to the date as days.
            Dim Youbi As Integer = Weekday(Com06.Com06_ToDate(strYmd, Com06.DATESTR_TYPE.SLASH_YMD), vbSunday)
            Select Case Youbi
                Case 1
                    strYoubi = "日"
                Case 2
                    strYoubi = "月"
                Case 3
                    strYoubi = "火"
                Case 4
                    strYoubi = "水"
                Case 5
                    strYoubi = "木"
                Case 6
                    strYoubi = "金"
                Case Else
                    strYoubi = "土"
            End Select
            Select Case (PI_SimeType)
                Case FKDef.genmSimeType.Syu
                    '修正倍数
                    lngYoubi = FK01_GetDateGap_Youbi_and_YoubiNo(strYoubi, PI_SimeDD(1))
                    PO_SimeYmd = Com06.Com06_ToDate(strYmd, Com06.DATESTR_TYPE.SLASH_YMD).AddDays(lngYoubi).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Case FKDef.genmSimeType.Tudo
                    '都度
                    PO_SimeYmd = PI_DenYmd
                Case Else
                    '固定締　
                    lngIdx = 0
                    ' Elements 1 to 3 are treated as closing days in ascending order, and the
                    ' first one on or after the input day is chosen. With "10", "20", "25", the
                    ' date 20240415 gives the 20th, 20240420.
                    For i = 1 To 3
                        If (strDD <= PI_SimeDD(i)) Then

                            lngIdx = i
                            Exit For
                        End If

                    Next i
                    If (lngIdx > 0) Then
                        PO_SimeYmd = Left$(PI_DenYmd, 6) & PI_SimeDD(lngIdx)
                        PO_SimeYmd = Com06.Com06_99toDD(PO_SimeYmd)
                    Else
                        ' When no closing day is reached in this month, the first closing day of
                        ' the next month is used. For example, 20240428 with "10", "20", "25"
                        ' gives 20240510.
                        PO_SimeYmd = strMM & "/" & PI_SimeDD(1)
                        PO_SimeYmd = Com06.Com06_ToDate(PO_SimeYmd, Com06.DATESTR_TYPE.YMD).AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        lngIdx = 1
                    End If
            End Select
            ' Each of the two settlement MMDD values becomes a full date: in the input's year if
            ' the input's MMDD is on or before it, otherwise in the next year. For example,
            ' 20240415 with "0331" gives 20250331. Blank entries become spaces and are skipped
            ' below.
            For i = 0 To 1
                If (Trim$(PI_KetMMDD(i)) <> "") Then

                    If (Right$(PI_DenYmd, 4) <= PI_KetMMDD(i)) Then
                        strKetYmd(i) = Left$(PI_DenYmd, 4) & PI_KetMMDD(i)
                    Else
                        strKetYmd(i) = CType(Left$(PI_DenYmd, 4), Integer) + 1 & PI_KetMMDD(i)
                    End If
                    strKetYmd(i) = Com06.Com06_99toDD(strKetYmd(i))
                Else
                    strKetYmd(i) = Space(8)
                End If
            Next i
            ' When a settlement date falls on or after the input date but before the computed
            ' closing date, the closing date is cut back to it, and the first such entry wins. For
            ' example, 20240428 with "0331" has closing 20240510, which becomes 20250331 only if
            ' earlier, so here it stays 20240510.
            Select Case (PI_SimeType)
                Case FKDef.genmSimeType.Tudo
                Case Else
                    For i = 0 To 1
                        If (Trim$(strKetYmd(i)) <> "") Then

                            If (PI_DenYmd <= strKetYmd(i) And strKetYmd(i) < PO_SimeYmd) Then
                                PO_SimeYmd = strKetYmd(i)
                                Exit For
                            End If

                        End If

                    Next i
            End Select
            intRet = 0

        Catch ex As Exception
            PO_SimeYmd = Space(8)
        End Try

        Return intRet
    End Function

End Module
