''' <summary>
''' 文字列・日付の共通処理。日付は "yyyyMMdd"、日が "99" の時は月末日を表す。
''' </summary>
Public Module Com06
    Private Const C_MODULE_NAME As String = "MDL_COM06"

    ''' <summary>日付文字列の形式</summary>
    Public Enum DATESTR_TYPE
        ''' <summary>
        ''' YMD also accepts slashes, because Com06_ToDate switches to the slash pattern whenever a
        ''' "/" is present.
        ''' </summary>
        YMD = 0         'yyyyMMdd（yyyy/MM/dd も可）
        SLASH_YMD = 1   'yyyy/MM/dd
    End Enum

    ''' <summary>SQL文字列リテラル用に「'」を二重にする（PI_Option は呼出元が常に False）</summary>
    Public Function Com06_ForSql(ByVal PI_Value As String, ByVal PI_Option As Boolean) As String
        If PI_Value Is Nothing Then Return ""
        ' For example, "it's" becomes "it''s", so the value stays inside a quoted SQL literal.
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>左("L")または右("R")から指定文字数を切り出す（PI_Option は呼出元が常に False）</summary>
    Public Function Com06_StrCut(ByVal PI_Value As String, ByVal PI_Length As Integer, ByVal PI_LR As String, ByVal PI_Option As Boolean) As String
        If PI_Value Is Nothing Then Return ""
        ' A string no longer than the requested length is returned unchanged.
        If PI_Value.Length <= PI_Length Then Return PI_Value
        If PI_LR = "R" Then Return PI_Value.Substring(PI_Value.Length - PI_Length)
        Return PI_Value.Substring(0, PI_Length)
    End Function

    ''' <summary>日付文字列を日付型に変換する（変換できない時は例外）</summary>
    Public Function Com06_ToDate(ByVal PI_Ymd As String, ByVal PI_Type As DATESTR_TYPE) As Date
        ' Without a slash, exactly eight digits are required. SLASH_YMD always takes the slash
        ' pattern, which accepts one- or two-digit months and days.
        If PI_Type = DATESTR_TYPE.YMD AndAlso PI_Ymd.IndexOf("/"c) < 0 Then
            Return Date.ParseExact(PI_Ymd.Trim, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        End If
        ' A Nothing PI_Ymd throws here.
        Return Date.ParseExact(PI_Ymd.Trim, "yyyy/M/d", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>"yyyyMMdd" を "yyyy/MM/dd" に編集する</summary>
    Public Function Com06_DayFmt(ByVal PI_Ymd As String) As String
        ' Only a value that is exactly eight characters after trimming is edited. Anything else
        ' comes back unchanged.
        If PI_Ymd Is Nothing OrElse PI_Ymd.Trim.Length <> 8 Then Return PI_Ymd
        ' The slash at index 6 is inserted first, so index 4 still points between the year and the
        ' month.
        Return PI_Ymd.Trim.Insert(6, "/").Insert(4, "/")
    End Function

    ''' <summary>"yyyyMM99" と月末を過ぎた日を月末日の "yyyyMMdd" にする（その他の日付はそのまま、日付でない時は ""）</summary>
    Public Function Com06_99toDD(ByVal PI_Ymd As String) As String
        Dim dtm As Date
        Dim strYmd As String = Trim(PI_Ymd)
        ' An input is accepted when it is a valid date, or a valid "yyyyMM99", or an
        ' eight-character value whose day number exceeds the month's last day. For example, day 31
        ' in a 30-day month becomes day 30. Val returns 0 for a non-numeric day, so such input
        ' gives "".
        If Not TryYmd(strYmd, dtm) AndAlso Not (strYmd.Length = 8 AndAlso TryYmd(Left(strYmd, 6) & "99", dtm) AndAlso Val(Mid(strYmd, 7)) > dtm.Day) Then Return ""
        Return dtm.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>月末日の日付を "yyyyMM99" にする（その他の日付はそのまま、日付でない時は ""）</summary>
    Public Function Com06_DDto99(ByVal PI_Ymd As String) As String
        Dim dtm As Date
        If Not TryYmd(PI_Ymd, dtm) Then Return ""
        ' Adding one day lands on day 1 only when dtm is the last day of its month.
        If dtm.AddDays(1).Day = 1 Then Return dtm.ToString("yyyyMM", Globalization.CultureInfo.InvariantCulture) & "99"
        Return dtm.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>日付の妥当性チェック（0 = 正常、-1 = 日付でない。日 "99" は月末として正常）</summary>
    Public Function Com06_CheckYmd(ByVal PI_Ymd As String) As Integer
        Dim dtm As Date
        ' A "99" day with a valid year and month counts as valid.
        Return If(TryYmd(PI_Ymd, dtm), 0, -1)
    End Function

    ' "yyyyMMdd"（日 "99" は月末日）を日付にする
    Private Function TryYmd(ByVal PI_Ymd As String, ByRef PO_Date As Date) As Boolean
        If PI_Ymd Is Nothing Then Return False
        Dim strYmd As String = PI_Ymd.Trim
        If strYmd.Length = 8 AndAlso strYmd.EndsWith("99") AndAlso Date.TryParseExact(strYmd.Substring(0, 6) & "01", "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, PO_Date) Then
            ' The first of the month plus one month minus one day gives the last day, so February
            ' gives 28 or 29 according to the year.
            PO_Date = PO_Date.AddMonths(1).AddDays(-1)
            Return True
        End If
        Return Date.TryParseExact(strYmd, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, PO_Date)
    End Function
End Module
